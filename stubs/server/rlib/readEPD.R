# readEPD (stand-in R function): reads a data file in the format code that getssdFormat / getDLM give:
# TAB, CSV, TXT (tab, comma, white space) with quote digits 1 (') and/or 2 (") and ".n" for n leading lines,
# RDATA (first object), SAV (foreign), XPT and SAS7BDAT (haven). EPD has no reader here.
# Variable labels go to attr(, "label") and value labels to attr(, "labels") of each column.
readEPD <- function(inFile, fmt) {
  fmt <- toupper(fmt)
  if (fmt == "RDATA") { e <- new.env(); load(inFile, e); return(as.data.frame(get(ls(e)[1], e))) }
  if (fmt == "SAS7BDAT") return(as.data.frame(haven::read_sas(inFile)))
  if (fmt == "XPT") return(as.data.frame(haven::read_xpt(inFile)))
  if (fmt == "SAV") {
    d <- foreign::read.spss(inFile, to.data.frame = TRUE, use.value.labels = FALSE)
    vl <- attr(d, "variable.labels")
    for (i in seq_along(d)) {
      attr(d[[i]], "label") <- unname(vl[names(d)[i]])
      attr(d[[i]], "labels") <- attr(d[[i]], "value.labels")
    }
    return(d)
  }
  base <- sub("[0-9.].*$", "", fmt)
  if (!base %in% c("TAB", "CSV", "TXT")) stop("readEPD: data format ", fmt, " can not be read here")
  q <- sub("\\..*$", "", substring(fmt, 4))
  quote <- paste0("", if (grepl("2", q) || (base == "CSV" && q == "")) "\"", if (grepl("1", q)) "'")
  skip <- if (grepl("\\.", fmt)) as.integer(sub("^.*\\.", "", fmt)) else 0
  read.table(inFile, header = TRUE, sep = c(TAB = "\t", CSV = ",", TXT = "")[[base]], quote = quote, skip = skip,
             stringsAsFactors = FALSE, comment.char = "", na.strings = c("NA", "", "."), strip.white = TRUE, fill = TRUE)
}
