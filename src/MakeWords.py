# Writes the five word lists that Menu1 and ReadWords read (Words\<Language>.txt) from
# Debian's word-list packages: one word per line, A to Z only, upper case, ordinal order.
import glob, os, sys, unicodedata

SOURCES = {
    'English': '/usr/share/dict/american-english',
    'Spanish': '/usr/share/dict/spanish',
    'German': '/usr/share/dict/ngerman',
    'French': '/usr/share/dict/french',
    'Chinese': '/usr/share/emacs/site-lisp/elpa-src/pyim-basedict-*/pyim-basedict.pyim',
}

out = sys.argv[1]
os.makedirs(out, exist_ok=True)
for language, pattern in SOURCES.items():
    words = set()
    for line in open(glob.glob(pattern)[0], encoding='utf-8'):
        fields = line.split()
        # English names and abbreviations begin with a capital; German nouns do too, and stay.
        if not fields or language == 'English' and not line[0].islower():
            continue
        word = fields[0].replace('-', '') if language == 'Chinese' else line.strip()
        word = ''.join(c for c in unicodedata.normalize('NFD', word) if not unicodedata.combining(c)).upper()
        if word.isascii() and word.isalpha():
            words.add(word)
    with open(os.path.join(out, language + '.txt'), 'w') as f:
        f.write('\n'.join(sorted(words)[:370000]) + '\n')
