# datadsthtm (stand-in R functions): DATADSTHTM(dat, dsp, lbl) writes an HTML page of each variable's
# distribution to dsp[6]; dsp[3] is the title, dsp[1] and dsp[2] the file and folder, dsp[5] the date;
# lbl is a two-column matrix of names ("NAME" or "NAME.code") and labels.
htm.esc <- function(s) gsub(">", "&gt;", gsub("<", "&lt;", gsub("&", "&amp;", s)))
vnamevlabel4html <- function(dat, vname, vlabel) cbind(vname, vlabel)
DATADSTHTM <- function(dat, dsp, lbl) {
  lab <- function(k) { i <- match(k, toupper(lbl[, 1])); if (is.na(i)) "" else htm.esc(trimws(lbl[i, 2])) }
  td <- function(...) paste0("<tr><td>", paste(..., sep = "</td><td>"), "</td></tr>")
  h <- c(paste0("<html><head><title>", htm.esc(dsp[3]), "</title></head><body><h2>", htm.esc(dsp[3]), "</h2>"),
         paste0("<p>", htm.esc(paste(dsp[1], dsp[2])), "<br>", htm.esc(dsp[5]), "<br>", nrow(dat), " records, ", ncol(dat), " variables</p>"))
  for (nm in toupper(names(dat))) {
    x <- dat[[match(nm, toupper(names(dat)))]]
    if (is.factor(x) || inherits(x, c("Date", "POSIXt"))) x <- as.character(x)
    v <- x[!is.na(x)]
    h <- c(h, paste0("<h4>", htm.esc(nm), " &nbsp; ", lab(nm), "</h4><table border=1 cellspacing=0>"))
    nu <- length(unique(v))
    if (nu <= 20 || (!is.numeric(x) && nu <= 100)) {
      t <- table(x, useNA = "ifany")
      k <- names(t); k[is.na(k)] <- "NA"
      h <- c(h, td("Value", "Label", "N", "%"), td(htm.esc(k), vapply(paste0(nm, ".", k), lab, ""), as.vector(t),
             round(100 * as.vector(t) / length(x), 1)))
    } else {
      s <- c(N = length(v), Missing = length(x) - length(v))
      s <- if (is.numeric(x)) c(s, Mean = mean(v), SD = sd(v), Min = min(v), Median = median(v), Max = max(v)) else c(s, Distinct = nu)
      h <- c(h, td(names(s), vapply(s, format, "", digits = 6)))
    }
    h <- c(h, "</table>")
  }
  writeLines(c(h, "</body></html>"), dsp[6])
}
