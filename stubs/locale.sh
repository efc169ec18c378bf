# Stand-in for the Japanese Windows system locale, sourced by start.sh and tests/run.sh: Mono takes the
# culture and the system encoding (Encoding.Default, which the program's own settings file uses)
# from LANG, so ja_JP.UTF-8 is made when the machine does not have it.
export LANG=ja_JP.UTF-8
if ! locale -a 2>/dev/null | grep -qix 'ja_JP.utf8'; then
  [ -d /usr/share/i18n/locales ] || DEBIAN_FRONTEND=noninteractive apt-get install -y -qq locales >/dev/null
  mkdir -p /tmp/h0322mh-locale && localedef -i ja_JP -f UTF-8 /tmp/h0322mh-locale/ja_JP.UTF-8 2>/dev/null || true
  export LOCPATH=/tmp/h0322mh-locale
fi
