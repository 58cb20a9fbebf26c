#!/usr/bin/env bash
# Installs what MPMessenger needs (Debian, as root), points the names the code uses at this machine,
# builds the program, its tests and stand-ins, and starts Xvfb on :99, the mail server stand-in on
# 127.0.0.1:25 and the update server on 127.0.0.1:80. Safe to run again.
set -e
cd "$(dirname "$0")"
run=/tmp/mpmessenger
# Mono comes from Debian 13 (trixie): Debian 12's Mono 6.8 cannot open a URL. The pin keeps every
# other package on the machine's own release.
awk '/^$/ { exit } /^Suites:/ { $0 = "Suites: trixie" } 1' /etc/apt/sources.list.d/debian.sources > /etc/apt/sources.list.d/trixie.sources
printf 'Package: *\nPin: release n=trixie\nPin-Priority: 100\n' > /etc/apt/preferences.d/trixie
apt-get update
DEBIAN_FRONTEND=noninteractive apt-get install -y xvfb fonts-wqy-microhei python3 openssl
DEBIAN_FRONTEND=noninteractive apt-get install -y -t trixie mono-complete
grep -q ' smtp.exmail.qq.com' /etc/hosts || echo '127.0.0.1 www.baidu.com smtp.exmail.qq.com updates.example' >> /etc/hosts
mkdir -p $run/mail $run/updates
if [ ! -f $run/cert.pfx ]; then
  openssl req -x509 -newkey rsa:2048 -nodes -days 365 -keyout $run/key.pem -out $run/cert.pem \
    -subj /CN=smtp.exmail.qq.com -addext subjectAltName=DNS:smtp.exmail.qq.com
  openssl pkcs12 -export -in $run/cert.pem -inkey $run/key.pem -out $run/cert.pfx -passout pass: \
    -keypbe PBE-SHA1-3DES -certpbe PBE-SHA1-3DES -macalg sha1
  cert-sync --user $run/cert.pem
fi
[ -f $run/updates/shoujixinshi.txt ] || printf '手机信使 V1' | iconv -f UTF-8 -t GB2312 > $run/updates/shoujixinshi.txt
dotnet build tests/Tests.vbproj
dotnet build stubs/MailServer/MailServer.vbproj
pgrep -x Xvfb > /dev/null || (setsid Xvfb :99 -screen 0 1024x768x24 > /dev/null 2>&1 &)
pgrep -f MailServer.exe > /dev/null ||
  (setsid mono stubs/MailServer/bin/Debug/net48/MailServer.exe $run/mail $run/cert.pfx >> $run/mail.log 2>&1 &)
pgrep -f 'http.server 80' > /dev/null ||
  (setsid python3 -m http.server 80 --bind 127.0.0.1 --directory $run/updates >> $run/updates.log 2>&1 &)
for _ in $(seq 50); do [ -e /tmp/.X11-unix/X99 ] && break; sleep 0.2; done
for port in 25 80; do
  for _ in $(seq 50); do (: < /dev/tcp/127.0.0.1/$port) 2> /dev/null && break; sleep 0.2; done
done
