#!/usr/bin/env python3
"""Build binary.dat (the parameter file EBIParameters reads) from data/binary/*.txt.

Usage: python3 tools/make_binary.py <outdir>
The text format is described in data/binary/README.md.
"""
import datetime
import os
import struct
import sys

HEADER_SIZE = 6          # FILEHEADER: Short + Integer
INFO_SIZE = 52           # INFOHEADER: Double, Double, Short, Short, String*30, Short
NAME_LEN = 30
TYPE_PLAIN = 1
TYPE_ALIAS = 3
OA_EPOCH = datetime.date(1899, 12, 30)


class SourceError(Exception):
    pass


def tokens_of(line):
    return line.replace(",", " ").split()


def encode_string(text):
    """Cells as getValueForString decodes them: up to 6 characters per Double, base 256,
    and the cells are joined last row first."""
    data = text.encode("latin-1")
    chunks = [data[i:i + 6] for i in range(0, len(data), 6)] or [b""]
    cells = []
    for chunk in chunks:
        value = 0
        for b in chunk:
            value = value * 256 + b
        cells.append(float(value))
    cells.reverse()
    return cells


def parse_file(path):
    """Yields (name, type, rows, cols, values, where) for each block of one file."""
    with open(path, encoding="utf-8-sig") as f:
        lines = [(n, l.rstrip("\n")) for n, l in enumerate(f, 1)]
    lines = [(n, l) for n, l in lines if l.strip() and not l.strip().startswith("#")]
    pos = 0
    while pos < len(lines):
        n, head = lines[pos]
        where = "%s:%d" % (os.path.basename(path), n)
        parts = head.split()
        if len(parts) != 4:
            raise SourceError("%s: expected 'NAME TYPE ROWS COLS', got %r" % (where, head))
        name, kind, rows, cols = parts[0], parts[1].lower(), parts[2], parts[3]
        if len(name) > NAME_LEN:
            raise SourceError("%s: name %s is longer than %d characters" % (where, name, NAME_LEN))
        try:
            rows, cols = int(rows), int(cols)
        except ValueError:
            raise SourceError("%s: ROWS and COLS must be whole numbers" % where)
        if rows < 1 or cols < 1:
            raise SourceError("%s: ROWS and COLS must be at least 1" % where)
        pos += 1
        if kind in ("string", "alias"):
            if pos >= len(lines):
                raise SourceError("%s: %s %s has no value line" % (where, kind, name))
            text = lines[pos][1].strip()
            pos += 1
            yield name, kind, 1, 1, [text], where
            continue
        if kind not in ("num", "date"):
            raise SourceError("%s: unknown type %s (num, date, string, alias)" % (where, kind))
        want = rows * cols
        values = []
        while len(values) < want:
            if pos >= len(lines):
                raise SourceError("%s: %s needs %d values, found %d" % (where, name, want, len(values)))
            values.extend(tokens_of(lines[pos][1]))
            pos += 1
        if len(values) != want:
            raise SourceError("%s: %s needs %d values, found %d" % (where, name, want, len(values)))
        out = []
        for v in values:
            try:
                if kind == "date":
                    d = datetime.datetime.strptime(v, "%Y-%m-%d").date()
                    out.append(float((d - OA_EPOCH).days))
                else:
                    out.append(float(v))
            except ValueError:
                raise SourceError("%s: %s: bad %s value %r" % (where, name, kind, v))
        yield name, kind, rows, cols, out, where


def source_files(folder):
    names = sorted(f for f in os.listdir(folder) if f.lower().endswith(".txt"))
    names.sort(key=lambda f: f.lower() != "core.txt")
    return [os.path.join(folder, f) for f in names]


def build(folder):
    arrays = []
    seen = {}
    index_of = {}
    for path in source_files(folder):
        for name, kind, rows, cols, values, where in parse_file(path):
            key = name.strip().upper()
            if key in seen:
                first = arrays[index_of[key]]
                same = first[1:] == [kind, rows, cols, values]
                print("make_binary: duplicate %s at %s, keeping %s (%s)"
                      % (name, where, seen[key], "same values" if same else "values differ"),
                      file=sys.stderr)
                continue
            seen[key] = where
            index_of[key] = len(arrays)
            arrays.append([name, kind, rows, cols, values])

    index = {a[0].strip().upper(): i for i, a in enumerate(arrays)}
    for a in arrays:
        name, kind, rows, cols, values = a
        if kind == "alias":
            target = values[0].upper()
            if target not in index or arrays[index[target]][1] == "alias":
                raise SourceError("alias %s: no array named %s" % (name, values[0]))
            a[4] = [float(index[target])]
        elif kind == "string":
            a[4] = encode_string(values[0])
            a[2], a[3] = len(a[4]), 1
        else:
            # Rows are written in the text; the file holds the table column by column.
            a[4] = [values[r * cols + c] for c in range(cols) for r in range(rows)]

    data_start = HEADER_SIZE + INFO_SIZE * len(arrays)
    heads = []
    body = bytearray()
    for name, kind, rows, cols, values in arrays:
        start = data_start + len(body) + 1          # FileGet positions are 1-based
        size = 8 * len(values)
        heads.append(struct.pack("<ddhh30sh", float(size), float(start), rows - 1, cols - 1,
                                 name.ljust(NAME_LEN).encode("latin-1"),
                                 TYPE_ALIAS if kind == "alias" else TYPE_PLAIN))
        body += struct.pack("<%dd" % len(values), *values)
    total = data_start + len(body)
    return struct.pack("<hi", len(arrays), total) + b"".join(heads) + bytes(body), len(arrays)


def main(argv):
    if len(argv) != 2:
        print("usage: python3 tools/make_binary.py <outdir>", file=sys.stderr)
        return 2
    folder = os.path.join(os.path.dirname(os.path.abspath(__file__)), "..", "data", "binary")
    try:
        content, count = build(folder)
    except SourceError as e:
        print("make_binary: %s" % e, file=sys.stderr)
        return 1
    os.makedirs(argv[1], exist_ok=True)
    out = os.path.join(argv[1], "binary.dat")
    with open(out, "wb") as f:
        f.write(content)
    print("make_binary: %d arrays, %d bytes -> %s" % (count, len(content), out))
    return 0


if __name__ == "__main__":
    sys.exit(main(sys.argv))
