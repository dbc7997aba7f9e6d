# createDST (stand-in R code, run after outfile, datatxt, pathtxt are set): writes the .dst of EmpowerStatsR.
# The .dst header's keywords are hidden strings of the program (only a login reply gives them), so no header is
# written: without its keywords a0.Readdst reads the variable lines from the top. One line per variable (name, type: "(num)" or "$(char)", label, TAB code=label|...), two
# separator lines, the distribution blocks (dst.block of datadst) and the end line.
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
  writeLines(c(vlines, "", strrep("-", 40), blocks, "****** THE END ******"), outfile)
})
