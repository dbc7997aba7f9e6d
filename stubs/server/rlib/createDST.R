# createDST (stand-in R code, run after datadst and after outfile, datatxt, pathtxt are set): writes the .dst of EmpowerStatsR.
# The header that a0.Readdst reads: lines of a keyword (dst.keys of datadst) padded to 24 columns and its value (data
# name, data folder, records, variables), then the line tstr(1). Then one line per variable (name, type: "(num)" or
# "$(char)", label, TAB code=label|...), two separator lines, the distribution blocks (dst.block of datadst) and the end line.
local({
  d <- EmpowerStatsR
  nm <- toupper(names(d))
  lab <- vapply(seq_along(d), function(i) {
    l <- gsub("[\t\r\n]", " ", paste(attr(d[[i]], "label"), collapse = " "))
    if (trimws(l) == "") nm[i] else l
  }, "")
  vl <- vapply(d, function(x) {
    l <- sort(attr(x, "labels"))
    if (length(l) == 0) "" else paste0("\t", paste(unname(l), gsub("[|=\t]", " ", names(l)), sep = "=", collapse = "|"))
  }, "")
  typ <- ifelse(vapply(d, function(x) is.numeric(x) || is.logical(x), TRUE), "(num)", "$(char)")
  vlines <- sprintf("%-*s%-10s%s%s", max(nchar(nm), 8) + 2, nm, typ, lab, vl)
  blocks <- unlist(lapply(seq_along(d), function(i) dst.block(d[[i]], nm[i], if (lab[i] == nm[i]) "" else lab[i])))
  head <- sprintf("%-24s%s", dst.keys[3:6], c(datatxt, getwd(), nrow(d), ncol(d)))
  writeLines(c(head, dst.keys[2], vlines, "", strrep("-", 40), blocks, "****** THE END ******"), outfile)
})
