# zscorevname (stand-in R function): z-score of the variable named v, by the strata of byvar when given.
# means/sds (one per stratum value in strata, or one overall) give an external standard; otherwise mean
# and SD come from the rows meeting refcond (all rows when refcond is "").
zscorevname <- function(v, byvar, means, sds, refcond, strata) {
  x <- get(v)
  g <- if (byvar == "") rep(1, length(x)) else get(byvar)
  ref <- if (refcond == "") rep(TRUE, length(x)) else eval(parse(text = refcond))
  ref <- !is.na(ref) & ref
  if (length(strata) == 0) strata <- sort(unique(g[!is.na(g)]))
  z <- rep(NA_real_, length(x))
  for (i in seq_along(strata)) {
    s <- !is.na(g) & g == strata[i]
    if (length(means) > 0) { m <- means[min(i, length(means))]; sd1 <- sds[min(i, length(sds))] }
    else { m <- mean(x[s & ref], na.rm = TRUE); sd1 <- sd(x[s & ref], na.rm = TRUE) }
    z[s] <- (x[s] - m) / sd1
  }
  z
}
