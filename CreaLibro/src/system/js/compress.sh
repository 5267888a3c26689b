# Blank placeholder: nothing in the book runs this file (see README).
