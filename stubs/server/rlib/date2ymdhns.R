# date2ymdhns (stand-in R function): parts of date/time text x read with format fmt, one column each:
# Y year, M month, D day, H hour, N minute, S second, W weekday (0 = Sunday), F fraction of year, R fraction of day
date2ymdhns <- function(x, fmt) {
  t <- as.POSIXlt(as.character(x), format = fmt, tz = "UTC")
  r <- (t$hour * 3600 + t$min * 60 + t$sec) / 86400
  ylen <- ifelse((t$year %% 4 == 0 & t$year %% 100 != 0) | (t$year + 1900) %% 400 == 0, 366, 365)
  cbind(Y = t$year + 1900, M = t$mon + 1, D = t$mday, H = t$hour, N = t$min, S = t$sec,
        W = t$wday, F = (t$yday + r) / ylen, R = r)
}
