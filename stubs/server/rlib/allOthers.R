# allOthers (stand-in R functions without a control of their own): getpred for table 575.
# getpred fits yname on the predictors xx in fitdata (xf > 0: categorical; sxf != 0: smooth term, none when sxf is empty, fitted with
# mgcv::gam) with the family ydist, separately in each level of btx[1] when that names a variable, and returns
# list(prediction, residual) for every row of alldata. A numeric btx[3] is a Box-Cox lambda: y is transformed
# before the fit and the prediction stays on that scale.
getpred <- function(fitdata, alldata, xx, xf, sxf, btx, yname, ydist) {
  lmd <- suppressWarnings(as.numeric(btx[3]))
  if (length(sxf) == 0) sxf <- 0
  tr <- function(v) if (is.na(lmd)) v else if (abs(lmd) < 1e-6) log(v) else (v^lmd - 1) / lmd
  term <- ifelse(rep(xf, length.out = length(xx)) > 0, paste0("factor(", xx, ")"),
                 ifelse(rep(sxf, length.out = length(xx)) != 0, paste0("s(", xx, ")"), xx))
  f <- as.formula(paste0("tr(", yname, ") ~ ", paste(c("1", term), collapse = " + ")))
  fams <- c("gaussian", "binomial", "poisson", "Gamma", "inverse.gaussian", "quasi", "quasibinomial", "quasipoisson")
  nb <- grepl("^nb", tolower(ydist))
  fam <- if (nb) NULL else get(fams[c(match(tolower(ydist), tolower(fams)), 1)[1]])()
  fit1 <- function(d) {
    if (any(grepl("^s\\(", term))) mgcv::gam(f, family = if (nb) mgcv::nb() else fam, data = d)
    else if (nb) MASS::glm.nb(f, data = d) else glm(f, family = fam, data = d)
  }
  by <- if (btx[1] %in% names(alldata)) btx[1] else NULL
  g <- if (is.null(by)) rep(1, nrow(alldata)) else alldata[[by]]
  gf <- if (is.null(by)) rep(1, nrow(fitdata)) else fitdata[[by]]
  pred <- rep(NA_real_, nrow(alldata))
  for (lv in unique(g[!is.na(g)])) {
    s <- !is.na(g) & g == lv
    pred[s] <- predict(fit1(fitdata[!is.na(gf) & gf == lv, , drop = FALSE]), newdata = alldata[s, , drop = FALSE], type = "response")
  }
  list(pred, tr(alldata[[yname]]) - pred)
}
