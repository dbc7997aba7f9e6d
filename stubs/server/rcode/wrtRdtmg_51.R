# wrtRdtmg_51 (stand-in for the service's data-step code): d5_mobs2mvar, several records to several variables.
# pm fields: id (subject ID variables), var (variables to spread), visit (indicator variable), suffix (0: VAR.v,
# 1: v.VAR), keep (variables taken from one record of each subject), keepvst (visit value of that record; the
# first record when blank), outdata. Gives one record per subject with one variable per variable and visit.
# Writes <outdata>.Rdata (object EmpowerStatsR), <outdata>.xls (tab-delimited) and <fnm>.htm in the datastep folder.
local({
  p <- strsplit(paste0(pm, "$"), "$", fixed = TRUE)[[1]]
  sp <- function(s) strsplit(trimws(s), " +")[[1]]
  id <- sp(p[1]); vis <- LanveRenR[[p[3]]]; keep <- sp(p[5])
  key <- if (length(id)) do.call(paste, c(LanveRenR[id], sep = "\r")) else as.character(seq_len(nrow(LanveRenR)))
  uk <- unique(key)
  out <- LanveRenR[match(uk, key), id, drop = FALSE]
  s <- if (trimws(p[6]) == "") seq_along(key) else which(trimws(as.character(vis)) == trimws(p[6]))
  for (k in keep) out[[k]] <- LanveRenR[[k]][s][match(uk, key[s])]
  for (v in sort(unique(vis[!is.na(vis)]))) for (x in sp(p[2])) {
    s <- which(vis == v)
    out[[toupper(make.names(if (p[4] == "1") paste0(v, ".", x) else paste0(x, ".", v)))]] <- LanveRenR[[x]][s][match(uk, key[s])]
  }
  rownames(out) <- NULL
  esc <- function(s) gsub(">", "&gt;", gsub("<", "&lt;", gsub("&", "&amp;", s)))
  EmpowerStatsR <- out
  save(EmpowerStatsR, file = paste0(p[7], ".Rdata"))
  write.table(out, paste0(p[7], ".xls"), sep = "\t", quote = FALSE, row.names = FALSE, na = "")
  writeLines(c(paste0("<html><head><title>", esc(fnm), "</title></head><body><h3>", esc(fnm), "</h3><p>Records to variables",
                      "<br>Parameters: ", esc(pm), "</p><p>Output ", esc(p[7]), ".Rdata and .xls: ", nrow(out), " records, ",
                      ncol(out), " variables</p><pre>"), esc(capture.output(print(head(out, 20)))), "</pre></body></html>"),
             paste0(fnm, ".htm"))
})
