# rankbygroup (stand-in R function): rank groups 0..k-1 of x within each level of g
rankbygroup <- function(x, g, k) {
  y <- rep(NA_real_, length(x))
  for (s in split(seq_along(x), g)) {
    r <- rank(x[s], ties.method = "min", na.last = "keep")
    y[s] <- floor((r - 1) * k / sum(!is.na(x[s])))
  }
  y
}
