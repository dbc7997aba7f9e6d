# matchStr (stand-in R function): the part of x that matches s (between pre and suf when given), else blank.
# In s, "#" is any digit, "|" separates choices and "..." is any text; a pattern of only "#", "." and "|"
# gives numbers.
matchStr <- function(s, x, pre = "", suf = "", blank = "0") {
  esc <- function(t, sp = "([][{}()+*^$|\\\\?.])") gsub(sp, "\\\\\\1", t)
  p <- esc(gsub("...", "\001", s, fixed = TRUE), "([][{}()+*^$\\\\?.])")
  p <- gsub("#", "[0-9]", gsub("\001", ".*?", p, fixed = TRUE), fixed = TRUE)
  m <- regmatches(as.character(x), regexec(paste0(esc(pre), "(", p, ")", esc(suf)), as.character(x), perl = TRUE))
  y <- vapply(m, function(v) if (length(v) > 1) v[2] else blank, "")
  if (gsub("[#.|]", "", s) == "") suppressWarnings(as.numeric(y)) else y
}
