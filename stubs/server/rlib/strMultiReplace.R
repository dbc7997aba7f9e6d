# strMultiReplace (stand-in R function): replaces old[i] by new[i] in x, in order.
# In old, "..." stands for any text, so "(...)" is a bracket with its content and "X...Y" runs from X to Y.
strMultiReplace <- function(x, old, new) {
  x <- as.character(x)
  for (i in seq_along(old)) {
    p <- gsub("([][{}()+*^$|\\\\?.])", "\\\\\\1", gsub("...", "\001", old[i], fixed = TRUE))
    x <- gsub(gsub("\001", ".*?", p, fixed = TRUE), gsub("\\", "\\\\", new[i], fixed = TRUE), x, perl = TRUE)
  }
  x
}
