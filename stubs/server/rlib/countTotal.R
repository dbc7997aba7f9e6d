# countTotal (stand-in R function): running sum of x in row order within each stratum g (missing x counts 0)
countTotal <- function(x, g) {
  if (length(g) == 1) g <- rep(g, length(x))
  ave(ifelse(is.na(x), 0, x), g, FUN = cumsum)
}
