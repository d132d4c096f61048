#!/bin/sh
# Stand-in for UpdateSIEMI.bat, the update script the program starts from its own folder (the login's
# check every 30 days, Extras > Administration > manuelle Updateprüfung, the toolbar's Update) to fetch
# the maker's updates. That update service can't be had here: it only tells so and ends with 0.
echo "UpdateSIEMI: kein Update-Dienst vorhanden, es wird nichts aktualisiert."
exit 0
