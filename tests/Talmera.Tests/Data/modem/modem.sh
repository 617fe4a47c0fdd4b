#!/bin/bash
# The laboratory's modem, for the modem-reception tests (a device: test data, not part of the program).
# Run by socat on the far end of a pty line (standard input and output are the line): answers each
# Hayes command (AT...) with OK; once the receiver has set the line up (ATS0=...) and the line has been
# quiet for 2 s, rings every 2 s until answered (ATA), connects, and lets C-Kermit send one file per
# call with envoi.ksc. Ends when the line closes.
# Usage: modem.sh file...
cd "$(dirname "$0")"
# A line of its own, blocking as C-Kermit wants it (socat hands it on non-blocking).
exec <>"$(tty)" >&0
for fichier in "$@"; do
  pret=0
  while :; do
    IFS= read -r -t 2 commande; etat=$?
    if [ $etat = 0 ]; then
      commande=${commande//[$'\r']/}
      case ${commande^^} in
        ATA*) printf '\r\nCONNECT 9600\r\n'; break ;;
        AT*S0=*) pret=1; printf '\r\nOK\r\n' ;;
        AT*) printf '\r\nOK\r\n' ;;
      esac
    elif [ $etat -gt 128 ]; then
      [ $pret = 1 ] && printf '\r\nRING\r\n'
    else
      exit
    fi
  done
  kermit envoi.ksc = "$fichier" > /dev/null 2>&1
done
# After the last call: a modem that goes on answering commands.
while IFS= read -r commande; do printf '\r\nOK\r\n'; done
