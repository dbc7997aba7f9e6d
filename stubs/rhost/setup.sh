#!/bin/bash
# Stand-in R host: lays out msdpath (R422 from Debian's R, zip.exe) and seeds Mono's registry CPU key. Idempotent.
set -e
here=$(cd "$(dirname "$0")" && pwd)
msd=${ALVIVIO_MSDPATH:-${XDG_CONFIG_HOME:-$HOME/.config}/AlviVio}
rv=$msd/R422
bin=$rv/bin/x64
mkdir -p "$bin" "$rv/library" "$rv/etc"

# bin/x64: R, Rscript, Rterm.exe run Debian's R; Rgui.exe runs the given script with Rscript.
# Like R for Windows on a Chinese system they run in the GBK locale (the program's rencode 936) where that locale is generated.
loc=$(locale -a 2>/dev/null | grep -i -m1 '^zh_CN\.gbk$' || true)
wrap() { printf '#!/bin/sh\n# Stand-in %s: runs Debian'"'"'s R.\n%s\nexec %s "$@"\n' "$1" "${loc:+export LC_ALL=$loc}" "$2" > "$bin/$1"; chmod +x "$bin/$1"; }
wrap R "$(command -v R)"
wrap Rscript "$(command -v Rscript)"
wrap Rterm.exe "$(command -v R)"
cat > "$bin/Rgui.exe" <<'EOF'
#!/bin/sh
# Stand-in Rgui.exe: `Rgui.exe --args "file.R"` runs file.R with Rscript (no editor window).
PATH=$(dirname "$0"):$PATH
for a in "$@"; do
  case "$a" in --*) ;; *) f=$(printf '%s' "$a" | tr '\\' /); cd "$(dirname "$f")" && exec Rscript --vanilla "$f" ;; esac
done
EOF
chmod +x "$bin/Rgui.exe"

# library: a link to every installed package (first in .libPaths() order wins), plus the empty doBy stand-in.
find "$rv/library" -maxdepth 1 -xtype l -delete
for d in $(Rscript -e 'cat(.libPaths())'); do
  for p in "$d"/*/; do
    p=${p%/}
    [ -f "$p/DESCRIPTION" ] && [ ! -e "$rv/library/${p##*/}" ] && ln -s "$p" "$rv/library/${p##*/}"
  done
done
[ -e "$rv/library/doBy/DESCRIPTION" ] || R CMD INSTALL --no-test-load -l "$rv/library" "$here/doBy" >/dev/null 2>&1

# etc: links to R's etc files; Rprofile.site stays a plain copy because the program rewrites it.
for f in "$(R RHOME)"/etc/*; do
  n=${f##*/}
  if [ "$n" = Rprofile.site ]; then [ -f "$rv/etc/$n" ] || cp -L "$f" "$rv/etc/$n"
  else ln -sfn "$(readlink -f "$f")" "$rv/etc/$n"; fi
done

# zip.exe: Debian's zip; like zip.exe on Windows it takes backslash paths and expands wildcards itself.
rm -f "$msd/zip.exe"
cat > "$msd/zip.exe" <<'EOF'
#!/bin/sh
# Stand-in zip.exe: runs Debian's zip with backslashes turned into slashes and wildcards (*.* = all) expanded.
n=$#
for a in "$@"; do
  a=$(printf '%s' "$a" | tr '\\' /)
  case $a in
    '*.*') set -- "$@" * ;;
    *[*?]*) set -- "$@" $a ;;
    *) set -- "$@" "$a" ;;
  esac
done
shift $n
exec zip "$@"
EOF
chmod +x "$msd/zip.exe"

# Mono's registry: HKLM\Hardware\Description\System\CentralProcessor\0 Identifier (no "x86" on a 64-bit machine).
cpu() { sed -n "s/^$1[[:space:]]*: //p" /proc/cpuinfo | head -1; }
case $(uname -m) in
  x86_64) case $(cpu vendor_id) in GenuineIntel) arch=Intel64 ;; *) arch=AMD64 ;; esac ;;
  i?86) arch=x86 ;;
  *) arch=$(uname -m) ;;
esac
id="$arch Family $(cpu 'cpu family') Model $(cpu model) Stepping $(cpu stepping)"
key=${MONO_REGISTRY_PATH:-/etc/mono/registry}/LocalMachine/hardware/description/system/centralprocessor/0
mkdir -p "$key"
printf '<values>\n<value name="Identifier" type="string">%s</value>\n</values>\n' "$id" > "$key/values.xml"
