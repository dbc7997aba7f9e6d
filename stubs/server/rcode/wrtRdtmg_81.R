# wrtRdtmg_81 (stand-in for the service's data-step code): d8_varstat, statistics across variables of each record.
# pm fields: yvar, xvar, time (numbers, one per y variable), vpref (prefix of new names), chkStat, cbxtime,
# vkeep (new variables to keep), outdata. chkStat REG: slope of y on time (or on the x variables); AOV: one-way
# ANOVA of y by the time (group) values with Tukey differences; CHG: change from y (baseline) to x (follow-up);
# PFL: two profiles y and x over time: slopes and their difference (cbxtime Time), or per-value means and t-tests
# with equal / parallel / coincident / flat tests (cbxtime Test). Group numbers 1, 2, ... follow the sorted values.
# Writes <outdata>.Rdata (LanveRenR with the kept new variables, object EmpowerStatsR), <outdata>.xls and <fnm>.htm.
local({
  p <- strsplit(paste0(pm, "$"), "$", fixed = TRUE)[[1]]
  sp <- function(s) strsplit(trimws(s), " +")[[1]]
  yn <- sp(p[1]); y <- as.matrix(LanveRenR[yn]); x <- as.matrix(LanveRenR[sp(p[2])])
  tm <- as.numeric(sp(p[3])); pre <- if (p[4] == "") "" else paste0(p[4], ".")
  if (p[5] == "REG" && length(tm) == ncol(y)) x <- matrix(tm, nrow(y), ncol(y), byrow = TRUE)
  reg <- function(a, b) summary(lm(a ~ b))$coefficients["b", c(1, 2, 4)]
  run <- function(f, nms) {
    r <- t(vapply(seq_len(nrow(y)), function(i) tryCatch(as.numeric(f(y[i, ], x[i, ])), error = function(e) rep(NA_real_, length(nms))),
                  numeric(length(nms))))
    colnames(r) <- paste0(pre, nms); r
  }
  tf <- factor(tm); k <- seq_along(levels(tf))
  res <- switch(p[5],
    REG = run(reg, c("SLOPE", "SE", "P")),
    CHG = { r <- cbind((x - y) / y * 100, x - y, x / y)
            colnames(r) <- paste0(pre, yn, rep(c(".PCHG", ".DIFF", ".RATIO"), each = length(yn))); r },
    AOV = { pr <- combn(length(k), 2); run(function(a, b) {
      tk <- TukeyHSD(aov(a ~ tf))$tf[paste(levels(tf)[pr[2, ]], levels(tf)[pr[1, ]], sep = "-"), , drop = FALSE]
      c(anova(lm(a ~ tf))[1:2, 3], anova(lm(a ~ tf))[1, 5],
        rbind(tapply(!is.na(a), tf, sum), tapply(a, tf, mean, na.rm = TRUE), tapply(a, tf, sd, na.rm = TRUE)), t(tk))
    }, c("BMS", "WMS", "P", paste0(c("N.", "MEAN.", "SD."), rep(k, each = 3)),
         paste0(c("DIFF.", "DIFF.LOW.", "DIFF.UPP.", "DIFF.PADJ."), rep(paste(pr[2, ], pr[1, ], sep = "."), each = 4)))) },
    PFL = if (p[6] != "Test") run(function(a, b) {
      g <- rep(0:1, each = length(tm)); tt <- c(tm, tm)
      c(reg(a, tm), reg(b, tm), summary(lm(c(a, b) ~ tt * g))$coefficients["tt:g", c(1, 2, 4)])
    }, c("SLOPE.1", "SE.1", "P.1", "SLOPE.2", "SE.2", "P.2", "SLOPE.DIFF", "SLOPE.DIFF.SE", "SLOPE.DIFF.P"))
    else run(function(a, b) {
      yy <- c(a, b); g <- factor(rep(1:2, each = length(tm))); t2 <- factor(c(tm, tm))
      full <- lm(yy ~ g * t2); add <- lm(yy ~ g + t2)
      c(sapply(levels(tf), function(v) c(mean(a[tf == v], na.rm = TRUE), sd(a[tf == v], na.rm = TRUE), mean(b[tf == v], na.rm = TRUE),
                                         sd(b[tf == v], na.rm = TRUE), tryCatch(t.test(a[tf == v], b[tf == v])$p.value, error = function(e) NA))),
        anova(lm(yy ~ 1), full)[2, 6], anova(add, full)[2, 6], anova(lm(yy ~ t2), add)[2, 6], anova(lm(yy ~ g), add)[2, 6])
    }, c(paste0(c("MEAN1.", "SD1.", "MEAN2.", "SD2.", "TTEST.P."), rep(k, each = 5)), "EQUAL.P", "PARALLEL.P", "COINCIDE.P", "FLAT.P")))
  new <- res[, intersect(colnames(res), sp(p[7])), drop = FALSE]
  out <- cbind(LanveRenR, new)
  esc <- function(s) gsub(">", "&gt;", gsub("<", "&lt;", gsub("&", "&amp;", s)))
  EmpowerStatsR <- out
  save(EmpowerStatsR, file = paste0(p[8], ".Rdata"))
  write.table(out, paste0(p[8], ".xls"), sep = "\t", quote = FALSE, row.names = FALSE, na = "")
  writeLines(c(paste0("<html><head><title>", esc(fnm), "</title></head><body><h3>", esc(fnm), "</h3><p>Statistics across variables",
                      "<br>Parameters: ", esc(pm), "</p><p>Output ", esc(p[8]), ".Rdata and .xls: ", nrow(out), " records, ",
                      ncol(out), " variables</p><pre>"), esc(capture.output(summary(new))), "</pre></body></html>"),
             paste0(fnm, ".htm"))
})
