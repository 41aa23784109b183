#!/bin/sh
# Stand-in for DOP.Bat, which DieselOilExpenses shells to print (on Windows it ran "type DOP.txt>Prn").
# Hands DOP.txt, beside this script in the program folder, to the default printer (the PDF printer).
exec lp -s "$(dirname "$0")/DOP.txt"
