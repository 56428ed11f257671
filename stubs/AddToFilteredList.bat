#!/usr/bin/env bash
# Stand-in for AddToFilteredList.bat, the batch that IMFAP (the host program, not rebuilt here)
# ships in its home. It adds the X-Sender address of each mail in Archive-ToAdd to
# FilteredSenders.txt in the home, once each, and moves the mail on to Archive-Deleted.
cd "$(dirname "$0")"
shopt -s nullglob nocaseglob
for mail in Archive-ToAdd/*.eml; do
    sender=$(grep -i -m1 '^x-sender:' "$mail" | grep -o '[^<>" ]*@[^<>" ]*' | tr -d '\r')
    if [ -n "$sender" ] && ! grep -qixF -- "$sender" FilteredSenders.txt 2>/dev/null; then
        echo "$sender" >> FilteredSenders.txt
    fi
    mv "$mail" Archive-Deleted/
done
