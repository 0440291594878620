#!/usr/bin/env bash
# Stand-in data: writes a fresh sample working folder for mobSync (default: ./sample).
#   Util.fil               company 1 at .\mobile\ (backslashes, as the program writes paths)
#   mobile\                the mobile unit's data folder (NetPath), with its marker Bizzwizz.dat
#   office\                stand-in for the office program's data folder (user 1's sync path),
#                          with its marker GarroNex.dat
#   help\lapsync.htm       the help page, from src/help
#   MobInv.exe             the stand-in mobile invoicing program, built from stubs/MobInv
# Records are fixed width, in the layouts of src/invModule.vb, space filled.
set -euo pipefail
root=$(cd "$(dirname "$0")/.." && pwd)
dir=${1:-sample}
rm -rf "$dir"
mkdir -p "$dir/mobile" "$dir/office/Pictures" "$dir/help"
cd "$dir"

# rec WIDTH [OFFSET FIELDWIDTH VALUE]... : one record, each value padded into its field
# (offsets are 1-based, as Mid reads them).
rec() {
  local r v w=$1
  shift
  r=$(printf '%*s' "$w" '')
  while [ $# -gt 0 ]; do
    v=$(printf "%-$2.$2s" "$3")
    r="${r:0:$1-1}$v${r:$1-1+$2}"
    shift 3
  done
  printf '%s' "$r"
}

# Settings, users, banks and categories: the same on both sides.
settings() {
  rec 1536 25 2 07 108 4 1000 > "$1/AllSetup.fil"
  rec 2048 18 1 A 19 26 A 45 1 1 46 1 1 868 1 0 > "$1/InvSetup$2.fil"
  { rec 192 1 100 "Sample Plumbing Pty Ltd" 101 40 "Times New Roman"
    for i in $(seq 2 18); do rec 192; done; } > "$1/lhead1.fil"
  { rec 70 1 2 01 3 14 "Bob Mobile" 17 50 "bob@example.com"
    rec 70 1 2 02 3 14 "Sue Service" 17 50 "sue@example.com"
    for i in $(seq 3 50); do rec 70 1 2 "$(printf %02d "$i")"; done; } > "$1/UserName6.fil"
  { rec 96 1 20 "Cheque Account" 21 10 0
    rec 96 1 20 "Cash Tin" 21 10 0
    for i in $(seq 3 40); do rec 96 1 20 Bank 21 10 0; done; } > "$1/bank.fil"
  for i in $(seq 1 150); do
    name=XXX
    [ "$i" = 101 ] && name="Sales"
    [ "$i" = 102 ] && name="Service Calls"
    rec 64 1 3 "$(printf %03d "$i")" 4 25 "$name" 29 3 "  0" 32 1 2 49 1 0
  done > "$1/catnames.fil"
}

# cust NUM NAME PHONE POINTYN POINTS CHTAG
cust() {
  rec 576 1 5 "$(printf %05d "$1")" 6 40 "$2" 91 50 "1 Main Street" 141 40 "Springfield" \
    189 14 "$3" 231 2 7 265 1 "$4" 266 14 "$5" 296 1 R 297 1 D 482 1 0 503 1 1 504 1 "$6"
}

# invtop REC STAT ACT NAME TOTAL POINTS JOBCLASS PDA JOB STAFF LINES
invtop() {
  rec 640 1 5 "$(printf %05d "$1")" 7 1 "$2" 8 1 0 9 2 "$(printf %2d "${11}")" 16 5 "$3" 26 40 "$4" \
    111 50 "1 Main Street" 161 40 "Springfield" 351 2 07 353 1 R 354 1 D 355 2 01 357 2 12 \
    359 4 2026 411 16 "$9" 441 8 20261201 449 11 "$5" 460 10 0 480 10 "$(awk "BEGIN{printf \"%.2f\", $5/11}")" \
    500 14 "$6" 514 2 "${10}" 516 1 1 517 10 Cash 527 1 0 540 5 "$8" 545 2 00 547 1 0 548 1 "$7"
}

# invbot [PARTREC FILE QTY PARTNUM NAME COST TAX SELL]: one page of 20 lines
invbot() {
  if [ $# -gt 0 ]; then
    rec 128 1 5 "$1" 6 8 "$2" 14 6 "$3" 20 15 "$4" 35 45 "$5" 81 10 "$6" 91 4 "$7" 95 10 "$8" 105 10 0 115 1 0
  else
    rec 128 105 10 0 115 1 0
  fi
  for i in $(seq 2 20); do rec 128 105 10 0 115 1 0; done
}

rec 704 17 2 1 19 1 1 21 25 "Sample Plumbing" 46 100 '.\mobile\' > Util.fil

# --- the office program's data folder --------------------------------------------------------
echo "Office program data folder (stand-in)" > office/GarroNex.dat
settings office ""
cp office/InvSetup.fil office/PhSetup.fil
echo "Goods remain the property of Sample Plumbing until paid." > office/condition.fil
for i in 1 2 3; do rec 80; done > office/hotkeys.fil
{ cust 1 "Cash Customer" "" 0 0 " "
  cust 2 "Jones Building" "5550 1111" 1 40 " "
  cust 3 "Smith Electrical" "5550 2222" 0 0 " "
  cust 4 "Office Only Pty" "5550 4444" 0 0 " "; } > office/Anamedata.bw3
for i in 1 2 3 4; do rec 256; done > office/ANameMemo.bw1
for i in 1 2 3 4; do rec 2000; done > office/ANameNote.bw1
for i in 1 2 3 4; do rec 750; done > office/ANamecont.bw1
# Book B: 1 is an office job tagged Sync for sales person 01; 2 is the office copy of mobile
# invoice A2, since paid in the office and tagged Sync to go back.
{ invtop 1 N 4 "Office Only Pty" 220.00 0 0 Sync "" 01 1
  invtop 2 P 3 "Smith Electrical" 88.00 0 2 Sync M01-A2 01 1; } > office/Binvtop.iv3
{ invbot "" "" 1 LAB "Labour one hour" 0 10 220.00
  invbot "" "" 1 CALL "Service call" 0 10 88.00; } > office/Binvbot.iv4
# Stock part file PARTS.Pbr (part 2 is the mixer tap on mobile invoice A1) and its sales
# file for tax year 2027 (July 2026 to June 2027), which December 2026 invoices post to.
{ rec 448 1 5 00001 21 15 "PIPE-15" 36 45 "Copper pipe 15mm" 281 8 100
  rec 448 1 5 00002 21 15 "TAP-01" 36 45 "Mixer tap" 129 1 0 281 8 10 355 6 0
  rec 448 1 5 00003 21 15 "VALVE-20" 36 45 "Ball valve 20mm" 281 8 25; } > office/PARTS.Pbr
for i in 1 2 3; do rec 624; done > office/PARTS2027.Pbs
printf 'BM\x3a\0\0\0\0\0\0\0\x36\0\0\0\x28\0\0\0\1\0\0\0\1\0\0\0\1\0\x18\0\0\0\0\0\4\0\0\0\0\0\0\0\0\0\0\0\0\0\0\0\0\0\0\0\xff\xff\xff\0' \
  > office/Pictures/TAP-01.bmp

# --- the mobile unit's data folder --------------------------------------------------------------
echo "Mobile unit data folder" > mobile/Bizzwizz.dat
settings mobile 1
rec 250 134 2 01 > mobile/pinSetup1.fil
# User 1 syncs with .\office\, category 101, bank 1, invoices to book B, quotes to book Q,
# tagged invoices for this user only, as sales person. User 2 has no settings yet.
rec 704 1 150 '.\office\' 151 3 101 154 2 1 156 1 B 157 1 Q 158 1 0 159 1 1 > mobile/mobSync1.fil
# Customers as last copied down, with 3 changed (chTag0 1) and 4 new (chTag0 2) on the unit.
{ cust 1 "Cash Customer" "" 0 0 " "
  cust 2 "Jones Building" "5550 1111" 1 40 " "
  cust 3 "Smith Electrical" "5550 9999" 0 0 1
  cust 4 "Brown Family" "5550 3333" 0 0 2; } > mobile/Anamedata.bw3
{ rec 256; rec 256; rec 256 1 256 "New mobile number, old one disconnected"
  rec 256 1 256 "Met on the Brown Street job"; } > mobile/ANameMemo.bw1
for i in 1 2 3 4; do rec 2000; done > mobile/ANameNote.bw1
{ rec 750; rec 750; rec 750; rec 750 1 30 "Mary Brown" 31 25 Owner 45 14 "5550 3334"; } > mobile/ANamecont.bw1
# Book A: 1 is paid and tagged to send (Jobclass0 1), with 2 mixer taps from PARTS record 2;
# 2 was sent before as office invoice B2; 3 is a quote for the new customer, tagged to send.
{ invtop 1 P 2 "Jones Building" 110.00 110 1 "" "" 01 1
  invtop 2 N 3 "Smith Electrical" 88.00 0 2 B2 M01-A2 01 1
  invtop 3 Q 4 "Brown Family" 500.00 0 1 "" "" 01 1; } > mobile/Ainvtop.iv3
{ invbot 2 PARTS 2 TAP-01 "Mixer tap" 30.00 10 55.00
  invbot "" "" 1 CALL "Service call" 0 10 88.00
  invbot "" "" 1 HWS "Hot water system supply and fit" 0 10 500.00; } > mobile/Ainvbot.iv4

cp "$root/src/help/lapsync.htm" help/
# MOBINV_EXE names an already built stand-in (the tests hand in theirs); else it is built here.
if [ -z "${MOBINV_EXE:-}" ]; then
  dotnet build "$root/stubs/MobInv/MobInv.vbproj" -nologo -v q -o "$root/stubs/MobInv/bin/out" > /dev/null
  MOBINV_EXE="$root/stubs/MobInv/bin/out/MobInv.exe"
fi
cp "$MOBINV_EXE" .
echo "sample working folder written to $(pwd)"
