# Stand-in for the GnG1 model script (the maker's own R code, which can't be had here).
# It reads the switches GnG1 sends, each glued to its value (/fileC:\data.csv), writes its
# progress to log.txt in the results folder, and quits with the codes GnG1 maps:
# 0 done, 26 parameters XML created (/newXML), 27 data file not found.
args <- commandArgs(trailingOnly = TRUE)
switches <- c("readparsetup", "newXML", "plots", "scaleSSE", "saveres", "autoaxes",
              "file", "parms", "fmt", "nls", "gphtype", "gphsize", "res", "p1", "p2",
              "sn1", "sn2", "sn3", "x", "gn")
opt <- list()
for (a in args) {
  for (s in switches) {
    if (startsWith(a, paste0("/", s))) {
      opt[[s]] <- substring(a, nchar(s) + 2)
      break
    }
  }
}
has <- function(s) !is.null(opt[[s]])
num <- function(s, default) if (has(s)) as.numeric(opt[[s]]) else default

dataset <- if (has("file")) opt$file else ""
results <- ""
if (dataset != "") {
  # The same rule as GnG1: <dataset>_results, then _results1, _results2, ...
  results <- paste0(dataset, "_results")
  i <- 0
  while (dir.exists(results)) {
    i <- i + 1
    results <- paste0(dataset, "_results", i)
  }
  dir.create(results)
}
logline <- function(...) {
  if (results != "") cat(format(Sys.time(), "%H:%M:%S"), " ", ..., "\n", sep = "", file = file.path(results, "log.txt"), append = TRUE)
  Sys.sleep(1)
}

logline("GnG1 stand-in script started with: ", paste(args, collapse = " "))
cat("Options:", paste(names(opt), unlist(opt), sep = "=", collapse = " "), "\n")

if (has("newXML")) {
  columns <- if (file.exists(dataset)) names(read.csv(dataset)) else character(0)
  xml <- c('<?xml version="1.0"?>', "<Parameters>",
           sprintf('  <Parameter name="%s" start="1" />', columns), "</Parameters>")
  writeLines(xml, opt$parms)
  logline("Parameters file written: ", opt$parms)
  quit(status = 26)
}

if (!file.exists(dataset)) {
  cat("Data file not found:", dataset, "\n")
  quit(status = 27)
}

data <- read.csv(dataset)
logline("Dataset read: ", nrow(data), " rows, ", ncol(data), " columns")
cat("Dataset:", dataset, "\n")
cat("Rows:", nrow(data), " Columns:", ncol(data), "\n")
print(summary(data))

for (i in 1:3) logline("Step ", i, " of 3 on ", ncol(data), " columns")

if (has("readparsetup")) {
  setup <- readLines(opt$parms, warn = FALSE)
  cat("Parameters setup read from", opt$parms, ":", length(setup), "lines\n")
  logline("Parameters setup read")
}

if (has("saveres")) {
  out <- file.path(results, "data_out.txt")
  switch(opt$fmt, "0" = write.csv(data, out), "1" = write.csv2(data, out), "2" = write.table(data, out))
  logline("Results saved: ", out)
}

if (has("plots")) {
  size <- num("gphsize", 600)
  type <- c("png", "jpeg", "bmp", "tiff")[num("gphtype", 0) + 1]
  plotfile <- file.path(results, paste0("plot.", type))
  match.fun(type)(plotfile, width = size, height = size)
  plot(data)
  invisible(dev.off())
  logline("Plot drawn: ", plotfile)
}

logline("GnG1 stand-in script finished")
warning("this is the stand-in model script: no model was fitted")
quit(status = 0)
