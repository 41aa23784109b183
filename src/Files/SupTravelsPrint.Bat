#!/bin/sh
# Stand-in for SupTravelsPrint.Bat, which FrmTravelsOrder and FrmTravelsSlip shell to print (on Windows it ran "type SupTravels.txt>Prn").
# Hands SupTravels.txt, beside this script in the program folder, to the default printer (the PDF printer).
exec lp -s "$(dirname "$0")/SupTravels.txt"
