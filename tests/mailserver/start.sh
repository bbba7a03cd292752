#!/bin/bash
# Local IMAP test server (Dovecot, IMAPS on 127.0.0.1:993, self-made CA trusted system-wide + Mono).
# Usage: tests/mailserver/start.sh  (as root; idempotent: stops a running instance and re-seeds the mail)
#        tests/mailserver/stop.sh
# Accounts: tester / secret (the seed below), second / other (no mail).   Temp folder: /tmp/imaptest (override with IMAPTEST_DIR).
# CA: /tmp/imaptest/certs/ca.crt, installed as /usr/local/share/ca-certificates/imaptest-ca.crt.
# Log: /tmp/imaptest/dovecot.log
#
# SEED (rewritten from scratch at every start). Folder separator "/". "[Gmail]" is \Noselect
# (it has no directory of its own, like on Gmail); only "[Gmail]/Sent Mail" below it is selectable.
# Rows are in UID order (1, 2, ...) within each folder. All Dates are +0000; INTERNALDATE = Date.
# All mails are flagged \Seen. Names: Alice Anderson <alice@example.com>, Bob Brown <bob@example.org>,
# Carol Clark <carol@example.net>, Test User <tester@localhost>.
# Every attachment's decoded content is the single line  "content of NAME (SUBJECT)\n"
# e.g. "content of report.pdf (Quarterly report)\n"  (so same-name attachments differ in content).
# Content-Type by extension: .pdf application/pdf, .txt text/plain, .jpg image/jpeg (all base64,
# Content-Disposition: attachment; filename="NAME"). Mails with attachments are multipart/mixed
# with a text/plain body first; the mail without attachment is a single text/plain part.
#
# Folder             | From  | To                | Date                            | Subject               | Attachments
# INBOX              | alice | tester            | Fri, 14 Mar 2025 09:30:00 +0000 | Quarterly report      | report.pdf, summary.txt
# INBOX              | bob   | tester, carol     | Sat, 02 Nov 2024 16:45:00 +0000 | Holiday photos        | beach.jpg, sunset.jpg
# INBOX              | carol | tester            | Mon, 20 Jan 2025 12:00:00 +0000 | Lunch tomorrow?       | (none)
# INBOX              | alice | tester            | Wed, 05 Jun 2024 08:15:00 +0000 | Report draft          | report.pdf, notes.txt
# Work               | bob   | tester            | Sat, 10 Feb 2024 10:00:00 +0000 | Budget 2024           | budget.pdf, budget-notes.txt
# Work               | carol | tester            | Wed, 18 Sep 2024 14:20:00 +0000 | Team offsite {Sep 18} | agenda.pdf, map.jpg
# Work/Projects      | alice | tester            | Mon, 03 Feb 2025 11:11:00 +0000 | Project kickoff       | plan.pdf, timeline.txt, logo.jpg
# Work/Projects      | bob   | tester            | Tue, 24 Dec 2024 09:00:00 +0000 | Spec review           | spec.pdf, spec-comments.txt
# Work/Projects      | carol | tester            | Mon, 12 May 2025 15:30:00 +0000 | Mockups               | mockup1.jpg, mockup2.jpg
# Work/Projects/2024 | carol | tester            | Fri, 01 Mar 2024 13:00:00 +0000 | Archive Q1            | q1.pdf, index.txt
# Work/Projects/2024 | carol | tester            | Mon, 15 Jul 2024 13:00:00 +0000 | Archive Q2            | q2.pdf, photo.jpg, index.txt
# [Gmail]/Sent Mail  | tester| alice, bob        | Tue, 01 Apr 2025 17:05:00 +0000 | Re: Quarterly report  | comments.txt, report-annotated.pdf
# [Gmail]/Sent Mail  | tester| carol             | Thu, 10 Oct 2024 19:40:00 +0000 | Photos from the trip  | trip1.jpg, trip2.jpg
# Totals: 13 mails, 26 attachments (INBOX 6, Work 4, Work/Projects 7, Work/Projects/2024 5, Sent Mail 4).
# Same sender + same file name: alice/report.pdf (INBOX UIDs 1 and 4), carol/index.txt (Work/Projects/2024 UIDs 1 and 2).
# Date order not ascending in INBOX and in Work/Projects. Two recipients: INBOX UID 2, Sent Mail UID 1.
# A subject with braces: Work UID 2.
set -euo pipefail
T=${IMAPTEST_DIR:-/tmp/imaptest}
CONF=$T/dovecot.conf
HERE=$(cd "$(dirname "$0")" && pwd)
[ "$(id -u)" = 0 ] || { echo "start.sh: run as root" >&2; exit 1; }

"$HERE/stop.sh"
mkdir -p "$T/certs" "$T/run" "$T/state" "$T/home"
chmod 755 "$T"

# --- certificates (made once) ---
C=$T/certs
if [ ! -s "$C/server.crt" ] || [ ! -s "$C/ca.crt" ]; then
  openssl req -x509 -newkey rsa:2048 -nodes -days 3650 -subj "/CN=IMAP Test Local CA" \
    -keyout "$C/ca.key" -out "$C/ca.crt" \
    -addext "basicConstraints=critical,CA:TRUE" -addext "keyUsage=critical,keyCertSign,cRLSign" 2>/dev/null
  openssl req -new -newkey rsa:2048 -nodes -subj "/CN=localhost" \
    -keyout "$C/server.key" -out "$C/server.csr" 2>/dev/null
  printf '%s\n' "basicConstraints=CA:FALSE" "keyUsage=critical,digitalSignature,keyEncipherment" \
    "extendedKeyUsage=serverAuth" "subjectAltName=DNS:localhost,IP:127.0.0.1" > "$C/server.ext"
  openssl x509 -req -in "$C/server.csr" -CA "$C/ca.crt" -CAkey "$C/ca.key" -CAcreateserial \
    -days 825 -sha256 -extfile "$C/server.ext" -out "$C/server.crt" 2>/dev/null
  chmod 600 "$C"/*.key
fi
# --- trust the CA (system store; ca-certificates-mono's hook also fills Mono's store) ---
SYSCA=/usr/local/share/ca-certificates/imaptest-ca.crt
if ! cmp -s "$C/ca.crt" "$SYSCA"; then
  cp "$C/ca.crt" "$SYSCA"
  update-ca-certificates >/dev/null 2>&1
fi
if command -v certmgr >/dev/null && ! certmgr -list -c -m Trust 2>/dev/null | grep -q "IMAP Test Local CA"; then
  cert-sync --quiet /etc/ssl/certs/ca-certificates.crt >/dev/null 2>&1 || true
fi

# --- Dovecot config ---
printf 'tester:{PLAIN}secret:::::\nsecond:{PLAIN}other:::::\n' > "$T/users"
chown root:dovecot "$T/users"; chmod 640 "$T/users"
cat > "$CONF" <<CONFEOF
base_dir = $T/run
state_dir = $T/state
log_path = $T/dovecot.log
protocols = imap
listen = 127.0.0.1
ssl = required
ssl_cert = <$C/server.crt
ssl_key = <$C/server.key
ssl_dh = </usr/share/dovecot/dh.pem
auth_mechanisms = plain login
auth_verbose = yes
passdb {
  driver = passwd-file
  args = $T/users
}
userdb {
  driver = static
  args = uid=65534 gid=65534 home=$T/home/%u
}
mail_location = maildir:~/Maildir
namespace inbox {
  inbox = yes
  separator = /
}
# Every test window opens its own session.
protocol imap {
  mail_max_userip_connections = 100
}
service imap-login {
  inet_listener imap {
    port = 0
  }
  inet_listener imaps {
    address = 127.0.0.1
    port = 993
    ssl = yes
  }
}
CONFEOF

# --- seed Maildir (fresh every start) ---
MD=$T/home/tester/Maildir
rm -rf "$T/home/tester"
for d in "" .Work .Work.Projects .Work.Projects.2024 ".[Gmail].Sent Mail"; do
  mkdir -p "$MD/$d/cur" "$MD/$d/new" "$MD/$d/tmp"
done
A="Alice Anderson <alice@example.com>" B="Bob Brown <bob@example.org>"
K="Carol Clark <carol@example.net>"   U="Test User <tester@localhost>"
n=0
# mail FOLDERDIR FROM TO "YYYY-MM-DD HH:MM" SUBJECT [ATTACHMENT-NAME...]
mail() {
  local dir=$1 from=$2 to=$3 when="$4 +0000" subj=$5 a ct; shift 5
  n=$((n + 1))
  local f="$MD/$dir/cur/$((1700000000 + n)).seed$n.localhost:2,S" b="=_seed_part_$n"
  {
    printf 'From: %s\nTo: %s\nDate: %s\nSubject: %s\nMessage-ID: <seed%d@localhost>\nMIME-Version: 1.0\n' \
      "$from" "$to" "$(date -u -R -d "$when")" "$subj" "$n"
    if [ $# = 0 ]; then
      printf 'Content-Type: text/plain; charset=us-ascii\n\nThis is the mail "%s".\n' "$subj"
    else
      printf 'Content-Type: multipart/mixed; boundary="%s"\n\n--%s\n' "$b" "$b"
      printf 'Content-Type: text/plain; charset=us-ascii\n\nThis is the mail "%s".\n' "$subj"
      for a; do
        case $a in *.pdf) ct=application/pdf ;; *.jpg) ct=image/jpeg ;; *) ct=text/plain ;; esac
        printf '\n--%s\nContent-Type: %s; name="%s"\nContent-Disposition: attachment; filename="%s"\n' "$b" "$ct" "$a" "$a"
        printf 'Content-Transfer-Encoding: base64\n\n%s\n' "$(printf 'content of %s (%s)\n' "$a" "$subj" | base64)"
      done
      printf '\n--%s--\n' "$b"
    fi
  } > "$f"
  touch -d "$when" "$f"
}
mail ""  "$A" "$U"      "2025-03-14 09:30" "Quarterly report"  report.pdf summary.txt
mail ""  "$B" "$U, $K"  "2024-11-02 16:45" "Holiday photos"    beach.jpg sunset.jpg
mail ""  "$K" "$U"      "2025-01-20 12:00" "Lunch tomorrow?"
mail ""  "$A" "$U"      "2024-06-05 08:15" "Report draft"      report.pdf notes.txt
mail .Work "$B" "$U"    "2024-02-10 10:00" "Budget 2024"       budget.pdf budget-notes.txt
mail .Work "$K" "$U"    "2024-09-18 14:20" "Team offsite {Sep 18}" agenda.pdf map.jpg
mail .Work.Projects "$A" "$U" "2025-02-03 11:11" "Project kickoff" plan.pdf timeline.txt logo.jpg
mail .Work.Projects "$B" "$U" "2024-12-24 09:00" "Spec review"     spec.pdf spec-comments.txt
mail .Work.Projects "$K" "$U" "2025-05-12 15:30" "Mockups"         mockup1.jpg mockup2.jpg
mail .Work.Projects.2024 "$K" "$U" "2024-03-01 13:00" "Archive Q1" q1.pdf index.txt
mail .Work.Projects.2024 "$K" "$U" "2024-07-15 13:00" "Archive Q2" q2.pdf photo.jpg index.txt
mail ".[Gmail].Sent Mail" "$U" "$A, $B" "2025-04-01 17:05" "Re: Quarterly report" comments.txt report-annotated.pdf
mail ".[Gmail].Sent Mail" "$U" "$K"     "2024-10-10 19:40" "Photos from the trip" trip1.jpg trip2.jpg
chown -R 65534:65534 "$T/home"

# --- start and wait for 993 ---
if (exec 3<>/dev/tcp/127.0.0.1/993) 2>/dev/null; then
  echo "start.sh: port 993 is already in use by another process" >&2; exit 1
fi
dovecot -c "$CONF"
for _ in $(seq 50); do
  if (exec 3<>/dev/tcp/127.0.0.1/993) 2>/dev/null; then
    echo "IMAP test server up: imaps://localhost:993  user tester / secret  (CA $C/ca.crt, log $T/dovecot.log)"
    exit 0
  fi
  sleep 0.2
done
echo "start.sh: dovecot did not answer on 127.0.0.1:993; see $T/dovecot.log" >&2; exit 1
