# groupvarbypctl (stand-in R function): 1 where x meets the comparison with the p-quantile of ref, else 0
# iopr: 0 = "> q" when p > 0.5 else "< q"; 1 "<", 2 "<=", 3 ">=", 4 ">"
groupvarbypctl <- function(x, ref, p, iopr = 0) {
  q <- quantile(ref, p, na.rm = TRUE, names = FALSE)
  if (iopr == 0) iopr <- if (p > 0.5) 4 else 1
  y <- switch(as.character(iopr), "1" = x < q, "2" = x <= q, "3" = x >= q, "4" = x > q)
  as.numeric(y)
}
