# wrtRdtmg_31 (stand-in for the service's data-step code; also served as wrtRdtmg_32): d3_dtadd. The last digit
# of idx gives the mode: 1 appends the listed files to LanveRenR (set "T": common variables only), 2 merges them
# by the ID variable (later files update earlier values; set codes per data set, current one first: 1 = ID
# must be in it, 0 = must not, 2 or . = free; idcompress 1 trims spaces around IDs).
# pm fields: othdata (files joined by "|"), id, set, outfile, idcompress, othfmt (format codes, space-separated).
# Writes <outfile>.Rdata (object EmpowerStatsR), <outfile>.xls (tab-delimited) and <fnm>.htm in the datastep folder.
local({
  p <- strsplit(paste0(pm, "$"), "$", fixed = TRUE)[[1]]
  fs <- strsplit(p[1], "|", fixed = TRUE)[[1]]
  fm <- strsplit(trimws(p[6]), " +")[[1]]
  ds <- c(list(LanveRenR), lapply(seq_along(fs), function(i) {
    d <- readEPD(fs[i], fm[i]); names(d) <- toupper(names(d)); d }))
  if (as.integer(idx) %% 10 == 1) {
    v <- if (p[3] == "T") Reduce(intersect, lapply(ds, names)) else unique(unlist(lapply(ds, names)))
    out <- do.call(rbind, lapply(ds, function(d) { d[setdiff(v, names(d))] <- NA; d[v] }))
    note <- paste("Appended", length(ds), "data sets")
  } else {
    id <- p[2]
    if (p[5] == "1") ds <- lapply(ds, function(d) { if (is.character(d[[id]])) d[[id]] <- trimws(d[[id]]); d })
    out <- ds[[1]]
    for (d in ds[-1]) {
      com <- setdiff(intersect(names(out), names(d)), id)
      out <- merge(out, d, by = id, all = TRUE, suffixes = c("", ".UPD"))
      for (v in com) { u <- paste0(v, ".UPD"); out[[v]] <- ifelse(is.na(out[[u]]), out[[v]], out[[u]]); out[[u]] <- NULL }
    }
    set <- strsplit(p[3], "")[[1]]
    keep <- rep(TRUE, nrow(out))
    for (i in seq_along(ds)) {
      inn <- out[[id]] %in% ds[[i]][[id]]
      if (set[i] %in% "1") keep <- keep & inn
      if (set[i] %in% "0") keep <- keep & !inn
    }
    out <- out[keep, , drop = FALSE]
    note <- paste("Merged", length(ds), "data sets by", id)
  }
  esc <- function(s) gsub(">", "&gt;", gsub("<", "&lt;", gsub("&", "&amp;", s)))
  EmpowerStatsR <- out
  save(EmpowerStatsR, file = paste0(p[4], ".Rdata"))
  write.table(out, paste0(p[4], ".xls"), sep = "\t", quote = FALSE, row.names = FALSE, na = "")
  writeLines(c(paste0("<html><head><title>", esc(fnm), "</title></head><body><h3>", esc(fnm), "</h3><p>", esc(note),
                      "<br>Parameters: ", esc(pm), "</p><p>Output ", esc(p[4]), ".Rdata and .xls: ", nrow(out), " records, ",
                      ncol(out), " variables</p><pre>"), esc(capture.output(print(head(out, 20)))), "</pre></body></html>"),
             paste0(fnm, ".htm"))
})
