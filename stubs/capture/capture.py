#!/usr/bin/env python3
"""Stand-in for the document-capture program (KCP in the code), which can't be had here.

Writes a batch into FOLDER as the capture program would: a few files, the batch's XML index
(one file element per file: Path, File, pagecount and the index fields Customer (text),
InvoiceNo (number) and InvoiceDate (date, day/month/year)) and the command file (job, batch,
index path), then prints the command that starts JalreZo with it. The batch holds a file over
2 MiB whose CRC-32 has its top bit set, one with a bad number and one with a required value
missing.

Usage: capture.py FOLDER [JOB] [BATCH]
"""
import os, random, sys, zlib
from xml.sax.saxutils import quoteattr

folder = os.path.abspath(sys.argv[1])
job = sys.argv[2] if len(sys.argv) > 2 else "Invoices"
batch = sys.argv[3] if len(sys.argv) > 3 else "Batch001"
os.makedirs(folder, exist_ok=True)
files = [
    ("invoice1.pdf", 20000, {"Customer": "Acme Ltd", "InvoiceNo": "1001", "InvoiceDate": "15/03/2021"}),
    ("invoice2.pdf", 2300000, {"Customer": "Bolt & Co", "InvoiceNo": "1002", "InvoiceDate": "02/11/2021"}),
    ("invoice3.pdf", 15000, {"Customer": "Acme Ltd", "InvoiceNo": "10O3", "InvoiceDate": "20/12/2021"}),
    ("invoice4.pdf", 12000, {"Customer": "", "InvoiceNo": "1004", "InvoiceDate": "05/01/2022"}),
]
rows = []
for number, (name, size, fields) in enumerate(files):
    data = bytearray(random.Random(number).randbytes(size))
    while size > 2 * 1024 * 1024 and zlib.crc32(data) < 0x80000000:
        data[-1] = (data[-1] + 1) % 256
    path = os.path.join(folder, name)
    with open(path, "wb") as f:
        f.write(data)
    attributes = {"Path": path, "File": name, "pagecount": str(number + 1), **fields}
    rows.append("  <file " + " ".join("%s=%s" % (k, quoteattr(v)) for k, v in attributes.items()) + " />")
index = os.path.join(folder, batch + ".xml")
with open(index, "w", encoding="utf-8") as f:
    f.write('<?xml version="1.0" encoding="utf-8"?>\n<batch>\n' + "\n".join(rows) + "\n</batch>\n")
command = os.path.join(folder, batch + ".cmd")
with open(command, "w", encoding="utf-8") as f:
    f.write("\n".join([job, batch, index]) + "\n")
print("MONO_IOMAP=all LANG=en_GB.UTF-8 mono src/bin/Debug/net48/JalreZo.exe " + command)
