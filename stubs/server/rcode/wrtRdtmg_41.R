# wrtRdtmg_41 (stand-in for the service's data-step code): d4_mvar2mobs, several variables to several records.
# pm fields: var (variables to stack), newvar (their new names), newvidx (indicator variable), vidx (indicator
# value of each variable), keep (variables copied to every record), delmiss (T: drop records whose new
# variables are all missing), outdata. Each record of LanveRenR gives one record per indicator value, in order.
# Writes <outdata>.Rdata (object EmpowerStatsR), <outdata>.xls (tab-delimited) and <fnm>.htm in the datastep folder.
local({
  p <- strsplit(paste0(pm, "$"), "$", fixed = TRUE)[[1]]
  sp <- function(s) strsplit(trimws(s), " +")[[1]]
  v <- sp(p[1]); nv <- sp(p[2]); ix <- sp(p[4]); lv <- unique(ix)
  val <- if (anyNA(suppressWarnings(as.numeric(lv)))) lv else as.numeric(lv)
  out <- do.call(rbind, lapply(seq_along(lv), function(k) {
    d <- data.frame(.ROW = seq_len(nrow(LanveRenR)), LanveRenR[sp(p[5])])
    d[[p[3]]] <- val[k]
    for (n in unique(nv)) { w <- v[nv == n & ix == lv[k]]; d[[n]] <- if (length(w)) LanveRenR[[w[1]]] else NA }
    d
  }))
  out <- out[order(out$.ROW, match(out[[p[3]]], val)), -1]
  if (p[6] == "T") out <- out[rowSums(!is.na(out[unique(nv)])) > 0, ]
  rownames(out) <- NULL
  esc <- function(s) gsub(">", "&gt;", gsub("<", "&lt;", gsub("&", "&amp;", s)))
  EmpowerStatsR <- out
  save(EmpowerStatsR, file = paste0(p[7], ".Rdata"))
  write.table(out, paste0(p[7], ".xls"), sep = "\t", quote = FALSE, row.names = FALSE, na = "")
  writeLines(c(paste0("<html><head><title>", esc(fnm), "</title></head><body><h3>", esc(fnm), "</h3><p>Variables to records",
                      "<br>Parameters: ", esc(pm), "</p><p>Output ", esc(p[7]), ".Rdata and .xls: ", nrow(out), " records, ",
                      ncol(out), " variables</p><pre>"), esc(capture.output(print(head(out, 20)))), "</pre></body></html>"),
             paste0(fnm, ".htm"))
})
