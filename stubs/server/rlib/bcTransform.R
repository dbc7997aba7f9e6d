# bcTransform (stand-in R function): Box-Cox transform of x with the lambda (in -2..2) of largest
# profile likelihood; values <= 0 give NA
bcTransform <- function(x) {
  bc <- function(v, l) if (abs(l) < 1e-6) log(v) else (v^l - 1) / l
  v <- x[!is.na(x) & x > 0]
  ll <- function(l) -length(v) / 2 * log(mean((bc(v, l) - mean(bc(v, l)))^2)) + (l - 1) * sum(log(v))
  l <- optimize(ll, c(-2, 2), maximum = TRUE)$maximum
  ifelse(!is.na(x) & x > 0, bc(pmax(x, 1e-300), l), NA)
}
