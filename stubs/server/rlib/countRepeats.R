# countRepeats (stand-in R function): for each record, how many records share its value of x (missing counts as a value)
countRepeats <- function(x) {
  k <- ifelse(is.na(x), "\001", as.character(x))
  as.vector(table(k)[k])
}
