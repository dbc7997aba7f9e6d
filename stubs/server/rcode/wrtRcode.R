# wrtRcode (stand-in for the service's table code; the service's analyses are not rebuilt): writes <fnm>.htm
# with the table's parameters as received (pm, fields joined by "$") and R's summary of each variable of
# LanveRenR whose name appears among those fields.
local({
  esc <- function(s) gsub(">", "&gt;", gsub("<", "&lt;", gsub("&", "&amp;", s)))
  f <- strsplit(paste0(pm, "$"), "$", fixed = TRUE)[[1]]
  v <- intersect(names(LanveRenR), toupper(unlist(strsplit(f, "[^A-Za-z0-9._]+"))))
  h <- c(paste0("<html><head><title>", esc(fnm), "</title></head><body><h3>Table ", esc(tbn), " (", esc(idx), "): ", esc(fnm), "</h3>"),
         "<p>Parameters as received:</p><ol>", paste0("<li>", esc(f), "</li>"), "</ol>",
         paste0("<p>", nrow(LanveRenR), " records. Summary of the variables named above:</p>"))
  for (x in v) h <- c(h, paste0("<h4>", esc(x), "</h4><pre>", paste(esc(capture.output(summary(LanveRenR[[x]]))), collapse = "\n"), "</pre>"))
  writeLines(c(h, "</body></html>"), paste0(fnm, ".htm"))
})
