#!/bin/sh
# Runs the Teleservices example host end to end: builds it and the loopback server, makes the run's input in a
# work folder (test CPS certificate and card file, the server's seed data, the host's ini files, a directory
# extraction, a trace file of last week with the test encryption certificate and its CRL), starts the server
# (e-prescription, INSi, IMT/DMT, ADR and SMTP on 127.0.0.1), runs every job under Xvfb, then stops the server.
# Usage: lancer.sh [work folder] [jobs...]; screenshots go to <work folder>/captures.
set -e
ICI=$(cd "$(dirname "$0")" && pwd)
RACINE=$(cd "$ICI/../.." && pwd)
TRAVAIL=$(mkdir -p "${1:-/tmp/teleservices-exemple}" && cd "${1:-/tmp/teleservices-exemple}" && pwd)
[ $# -gt 0 ] && shift
PORT=${PORT_TELESERVICES:-8095}
PORT_SMTP=${PORT_SMTP:-2525}

dotnet build "$RACINE/stubs/TeleservicesServer/TeleservicesServer.vbproj" -v q -nologo
dotnet build "$ICI/TeleservicesExample.vbproj" -v q -nologo
rm -rf "$TRAVAIL/app" "$TRAVAIL/cartes" "$TRAVAIL/mails" "$TRAVAIL/captures"
mkdir -p "$TRAVAIL/app/TLSI" "$TRAVAIL/cartes" "$TRAVAIL/captures" "$TRAVAIL/pki"
cp -r "$ICI/bin/Debug/net48/." "$TRAVAIL/app/"
cd "$TRAVAIL/pki"

# The practitioner's test CPS: signing certificate (card type 8 in the CN; the e-prescription profile extension).
openssl req -x509 -newkey rsa:2048 -nodes -keyout cps.key -out cps.crt -days 30 -subj "/C=FR/O=CABINET EXEMPLE/OU=0991234561/CN=899900000010" \
  -addext "1.2.250.1.71.1.2.7=DER:0A:01:0A" 2>/dev/null
openssl pkcs12 -export -legacy -in cps.crt -inkey cps.key -out "$TRAVAIL/cartes/cps.p12" -passout pass:test
cat > "$TRAVAIL/cartes/cartes.xml" <<XML
<cartes>
  <lecteur>Lecteur CPS</lecteur>
  <lecteur>Lecteur Vitale</lecteur>
  <cps codePorteur="1234" certificat="cps.p12" motDePasse="test" typeId="8" id="99900000010" cle="0" nom="MARTIN" prenom="CLAIRE"
       facturation="099123456" cleFacturation="1" specialite="01" finess="" />
  <vitale compteur="3" numeroSerie="31415926" nir="1800175123456" cle="60" regime="01" caisse="751" centre="0001">
    <beneficiaire nom="DUPONT" prenom="JEAN" dateNaissance="198001150000" rang="1" nir="" cle="" qualite="0" />
  </vitale>
</cartes>
XML

# The trace mails' test encryption certificate, and a CRL of its CA revoking another certificate.
openssl req -x509 -newkey rsa:2048 -nodes -keyout ca.key -out ca.crt -days 30 -subj "/C=FR/O=AC TEST/CN=AC-FACTURATION-TEST" 2>/dev/null
openssl req -newkey rsa:2048 -nodes -keyout chiffrement.key -out chiffrement.csr -subj "/C=FR/O=TRACES TEST/CN=chiffrement traces" 2>/dev/null
openssl x509 -req -in chiffrement.csr -CA ca.crt -CAkey ca.key -set_serial 4660 -days 30 -out "$TRAVAIL/app/TEST_Chiffrement_PreSerie.pem" 2>/dev/null
printf 'R\t301231000000Z\t250101000000Z\t0BADCAFE\tunknown\t/CN=revoque\n' > index.txt
cat > ca.cnf <<CNF
[ ca ]
default_ca = ac
[ ac ]
database = index.txt
default_md = sha256
default_crl_days = 30
CNF
openssl ca -gencrl -config ca.cnf -keyfile ca.key -cert ca.crt -out crl.pem 2>/dev/null
openssl crl -in crl.pem -outform DER -out "$TRAVAIL/app/crl_facturation.crl"
cp chiffrement.key "$TRAVAIL/chiffrement.key"

# The host's settings: the library reads the services' address and the directory extraction from its ini.
cat > "$TRAVAIL/app/tcec.ini" <<INI
[general]
urlTeleservices=http://127.0.0.1:$PORT/lps
urlAnnuaireSante=file://$TRAVAIL/PS_LibreAcces.zip
activer_EPrescription=1
INI
cat > "$TRAVAIL/app/fisisv32.ini" <<INI
[ToutPraticien]
mailAddr=cabinet.martin@exemple.test
SmtpServer=127.0.0.1
Smtpport=$PORT_SMTP
INI
# Last week's e-prescription trace file, which the library mails when it opens this week's.
SEMAINE=$(date -d '8 days ago' +%Y%m%d)
printf 'DH_ACTION;VER_NORME;VER_TRACE;TYPE_EP;ACTION;NUM_PSAM;FINESS;SPE;NUM_EP;DH_DEMANDE;DH_REQUETE;DH_REPONSE;CODE;DESC;LOGICIEL;VERSION\r\n%s08300000000000;03.00;03.00;PRODUITS_SANTE;transmettre;0991234561;;01;;;;;PR_OK;;TRANSCAM;9.03\r\n' "$SEMAINE" \
  > "$TRAVAIL/app/TLSI/e-prescription_PR_traces_DALNERIA_TRANSCAM_9.03_${SEMAINE}_1_0_0991234561.csv"
# Today's, begun already: last week's is mailed whichever of the two the folder lists first.
printf 'DH_ACTION;VER_NORME;VER_TRACE;TYPE_EP;ACTION;NUM_PSAM;FINESS;SPE;NUM_EP;DH_DEMANDE;DH_REQUETE;DH_REPONSE;CODE;DESC;LOGICIEL;VERSION\r\n' \
  > "$TRAVAIL/app/TLSI/e-prescription_PR_traces_DALNERIA_TRANSCAM_9.03_$(date +%Y%m%d)_1_0_0991234561.csv"

# The public directory extraction: a few doctors and a pharmacy, '|'-separated, 50 columns.
python3 - "$TRAVAIL" <<'PY'
import sys, zipfile
def ligne(rpps, nom, prenom, profession, raison, adresse, cp, ville, tel, mail):
    c = [''] * 50
    c[0], c[2], c[3], c[7], c[8], c[9] = '8', rpps, 'DR' if profession == '10' else 'M', nom, prenom, profession
    c[24], c[28], c[35], c[37], c[39], c[40], c[43] = raison, adresse, cp, ville, 'France', tel, mail
    return '|'.join(c)
lignes = ['|'.join('Colonne%d' % i for i in range(50)),
          ligne('10001234567', 'MARTIN', 'CLAIRE', '10', 'CABINET MARTIN', '1 RUE DES LILAS', '75011', 'PARIS', '0102030405', 'claire.martin@exemple.test'),
          ligne('10001234568', 'MARTINEZ', 'PAUL', '10', 'CABINET MARTINEZ', '2 AVENUE FOCH', '69006', 'LYON', '0402030405', ''),
          ligne('10001234569', 'BERNARD', 'LUC', '10', 'MAISON DE SANTE', '3 PLACE DU MARCHE', '33000', 'BORDEAUX', '0502030405', ''),
          ligne('20001234560', 'PETIT', 'ANNE', '21', 'PHARMACIE CENTRALE', '4 RUE HAUTE', '75011', 'PARIS', '0102030406', '')]
with zipfile.ZipFile(sys.argv[1] + '/PS_LibreAcces.zip', 'w') as z:
    z.writestr('PS_LibreAcces_Personne_activite_202612150000.txt', '\n'.join(lignes) + '\n')
PY

# What the teleservice servers hold at the start: identities and rights.
cat > "$TRAVAIL/teleservices.xml" <<XML
<teleservices>
  <identite nir="1800175123456" cle="60" nomNaissance="DUPONT" prenoms="JEAN PIERRE" sexe="M" dateNaissance="1980-01-15" lieuNaissance="75056" oid="1.2.250.1.213.1.4.8">
    <histo nir="1800175123456" cle="60" oid="1.2.250.1.213.1.4.10" debut="2018-01-01" fin="2020-12-31" />
  </identite>
  <identite nir="2850269123789" cle="95" nomNaissance="LEROY" prenoms="MARIE" sexe="F" dateNaissance="1985-02-12" lieuNaissance="69123" oid="1.2.250.1.213.1.4.8" />
  <droits nir="1800175123456" cle="60" nom="DUPONT" prenom="JEAN" dateNaissance="19800115" rang="1" qualite="0" />
</teleservices>
XML

cd "$TRAVAIL"
mkfifo serveur.entree 2>/dev/null || true
mono "$RACINE/stubs/TeleservicesServer/bin/Debug/net48/TeleservicesServer.exe" "$TRAVAIL/teleservices.xml" "$PORT" "$PORT_SMTP" "$TRAVAIL/mails" \
  < serveur.entree > serveur.log 2>&1 &
SERVEUR=$!
exec 3> serveur.entree
sleep 2
STATUT=0
LANG=fr_FR.UTF-8 MONO_IOMAP=all TLSI_CARTES="$TRAVAIL/cartes/cartes.xml" \
  xvfb-run -a -s "-screen 0 1280x1024x24" mono "$TRAVAIL/app/TeleservicesExample.exe" --captures "$TRAVAIL/captures" "$@" || STATUT=$?
exec 3>&-
wait $SERVEUR || true
echo "--- serveur"; cat serveur.log
for m in mails/*.eml; do [ -f "$m" ] && { echo "--- mail reçu $m"; head -20 "$m"; }; done
exit $STATUT
