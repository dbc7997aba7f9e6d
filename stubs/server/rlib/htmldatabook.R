# htmldatabook (stand-in R function): HTMLDATABOOK(pd) writes the data book <pd[[1]][5]>/<pd[[1]][1]>.htm:
# pd[[1]] = name, description, ID variable, data folder, output folder; each further pd[[i]] = file, folder,
# description, document, date, output page, R name, format code, variables file. Each data file is read with
# readEPD and gets its own page through DATADSTHTM.
HTMLDATABOOK <- function(pd) {
  p <- pd[[1]]
  rows <- character(0)
  for (d in pd[-1]) {
    x <- tryCatch(readEPD(file.path(d[2], d[1]), d[8]), error = function(e) NULL)
    info <- if (is.null(x)) "not readable" else {
      nm <- toupper(names(x))
      DATADSTHTM(x, d, cbind(nm, vapply(x, function(v) paste(c(attr(v, "label"), ""), collapse = " "), "")))
      id <- match(toupper(p[3]), nm)
      paste0(nrow(x), " records, ", ncol(x), " variables", if (!is.na(id)) paste0(", ", length(unique(x[[id]])), " ", p[3]))
    }
    link <- function(f, t = f) if (trimws(f) == "") "" else paste0("<a href=\"", f, "\">", htm.esc(t), "</a>")
    rows <- c(rows, paste0("<tr><td>", paste(link(basename(d[6]), d[1]), htm.esc(d[3]), info, htm.esc(d[5]), link(d[4]),
                                             link(if (trimws(d[9]) == "") "" else paste0("file:///", sub("^/+", "", d[2]), "/", d[9]), d[9]),
                                             sep = "</td><td>"), "</td></tr>"))
  }
  writeLines(c(paste0("<html><head><title>", htm.esc(p[1]), "</title></head><body><h2>", htm.esc(p[1]), "</h2><p>",
                      htm.esc(p[2]), "<br>", htm.esc(p[4]), "</p><table border=1 cellspacing=0>"),
               "<tr><th>Data</th><th>Description</th><th>Size</th><th>Date</th><th>Document</th><th>Variables</th></tr>",
               rows, "</table></body></html>"), file.path(p[5], paste0(p[1], ".htm")))
}
