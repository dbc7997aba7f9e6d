# rankvar (stand-in R function): codes 0..k-1 of x by equal-count rank groups (ties share a group)
rankvar <- function(x, k) {
  r <- rank(x, ties.method = "min", na.last = "keep")
  floor((r - 1) * k / sum(!is.na(x)))
}
