# datadst (stand-in R functions): distribution blocks of the .dst layout that a0.Readdst / a0.ReadNewVarDst read.
# A block: the variable name in column 1 (then the title), one heading line, then value lines " value count"
# (categorical) or " statistic | value" lines (continuous), a " Total | n" line and a blank line; every line but
# the first starts with a space. ncat > 0 asks for the value list (at most 101 values are listed).
# dst.keys: the .dst keywords as field 8 of a sign-in reply gives them (the server fills in its dstkeys.txt):
# dst.keys[k + 1] is a0.tstr(k); the heading of a value list starts with tstr(6).
dst.keys <- strsplit("{dstkeys}", "~")[[1]]
dst.block <- function(x, nm, title = "", ncat = 0) {
  if (is.matrix(x)) x <- x[, 1]
  if (is.factor(x) || inherits(x, c("Date", "POSIXt"))) x <- as.character(x)
  ncat <- suppressWarnings(as.numeric(ncat))
  v <- x[!is.na(x)]
  u <- sort(unique(v))
  num <- is.numeric(x) || is.logical(x)
  out <- trimws(paste(toupper(nm), title), "right")
  if ((!is.na(ncat) && ncat > 0) || length(u) <= 20 || (!num && length(u) <= 100)) {
    u <- head(u, 101)
    lab <- if (num) format(as.numeric(u), digits = 15, scientific = FALSE, trim = TRUE, drop0trailing = TRUE) else as.character(u)
    out <- c(out, sprintf(" %-14s Count", dst.keys[7]), sprintf(" %-14s %d", lab, as.vector(table(factor(v, levels = u)))))
    if (length(v) < length(x)) out <- c(out, sprintf(" %-14s %d", "NA", length(x) - length(v)))
  } else {
    s <- if (num) c(N = length(v), Missing = length(x) - length(v), Mean = mean(v), SD = sd(v), Min = min(v),
                    P25 = quantile(v, .25, names = FALSE), Median = median(v), P75 = quantile(v, .75, names = FALSE), Max = max(v))
         else c(N = length(v), Missing = length(x) - length(v), Distinct = length(u))
    out <- c(out, " Statistic    | Value", sprintf(" %-12s | %s", names(s), vapply(s, format, "", digits = 6)))
  }
  c(out, sprintf(" %-12s | %d", "Total", length(x)), "")
}
# DFMDST(data.frame(X), fname, ncat): appends the block of new variable X (named as in the call) to fname
DFMDST <- function(df, fname, ncat = 0) {
  nm <- names(df)[1]
  cl <- substitute(df)
  if (is.call(cl) && length(cl) > 1 && is.name(cl[[2]])) nm <- as.character(cl[[2]])
  con <- file(fname, "a")
  writeLines(dst.block(df[[1]], nm, "", ncat), con)
  close(con)
}
