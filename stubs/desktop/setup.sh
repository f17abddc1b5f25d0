#!/usr/bin/env bash
# Stand-in for the Windows desktop, a host that is not rebuilt here. It
# - sends each user32 and gdi32 entry that TransparencyClass and Wallpaper call to libc's harmless
#   getpid, through the dllmap of the user's ~/.mono/config (kept as it is but for this block);
# - makes the registry key HKEY_CURRENT_USER\Control Panel\Desktop that Windows always has (Mono
#   keeps it under ~/.mono/registry), and the Desktop folder that the dialogs start in;
# - stands Liberation Sans (Debian's fonts-liberation) in, through fontconfig, for the fonts the
#   forms name: Microsoft Sans Serif, by which they scale their layout, and Calligraph421 BT, which
#   must fit the labels, so that the screens keep their designed size.
set -euo pipefail
config="$HOME/.mono/config"
begin='<!-- desktop stand-in -->'
end='<!-- end of desktop stand-in -->'
block="  $begin
  <dllmap dll=\"user32.dll\">
    <dllentry dll=\"libc.so.6\" name=\"GetDC\" target=\"getpid\"/>
    <dllentry dll=\"libc.so.6\" name=\"ReleaseDC\" target=\"getpid\"/>
    <dllentry dll=\"libc.so.6\" name=\"UpdateLayeredWindow\" target=\"getpid\"/>
  </dllmap>
  <dllmap dll=\"user32\">
    <dllentry dll=\"libc.so.6\" name=\"SystemParametersInfo\" target=\"getpid\"/>
  </dllmap>
  <dllmap dll=\"gdi32.dll\">
    <dllentry dll=\"libc.so.6\" name=\"CreateCompatibleDC\" target=\"getpid\"/>
    <dllentry dll=\"libc.so.6\" name=\"SelectObject\" target=\"getpid\"/>
    <dllentry dll=\"libc.so.6\" name=\"DeleteObject\" target=\"getpid\"/>
    <dllentry dll=\"libc.so.6\" name=\"DeleteDC\" target=\"getpid\"/>
  </dllmap>
  $end"

mkdir -p "$HOME/.mono"
[ -s "$config" ] || printf '<configuration>\n</configuration>\n' > "$config"
# Drops the block an earlier run wrote, then puts it back in before the closing tag.
sed -i "\|$begin|,\|$end|d" "$config"
awk -v block="$block" '/<\/configuration>/ && !done { print block; done = 1 } { print }' "$config" > "$config.new"
mv "$config.new" "$config"

mkdir -p "$HOME/.mono/registry/CurrentUser/control panel/desktop" "$HOME/Desktop"

mkdir -p "$HOME/.config/fontconfig/conf.d"
cat > "$HOME/.config/fontconfig/conf.d/50-desktop-stand-in.conf" <<'EOF'
<?xml version="1.0"?>
<!DOCTYPE fontconfig SYSTEM "fonts.dtd">
<fontconfig>
  <alias binding="same">
    <family>Microsoft Sans Serif</family>
    <prefer><family>Liberation Sans</family></prefer>
  </alias>
  <alias binding="same">
    <family>Calligraph421 BT</family>
    <prefer><family>Liberation Sans</family></prefer>
  </alias>
</fontconfig>
EOF
