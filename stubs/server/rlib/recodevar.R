# recodevar (stand-in R function): maps codes old[i] -> new[i]; a named new (tapply result) is matched by name
recodevar <- function(x, old, new) {
  if (!is.null(names(new))) new <- new[match(as.character(old), names(new))]
  y <- unname(new[match(as.character(x), as.character(old))])
  y
}
