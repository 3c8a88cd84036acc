#!/usr/bin/env python3
"""Builds the program's databases from the SQL text in data/sql.

Usage: python3 tools/make_db.py <outdir>

<outdir>/TALMERO.MDB  from data/sql/schema.sql, then every other data/sql/*.sql except Structure.sql,
                      in name order;
<outdir>/Structure.mdb from data/sql/Structure.sql.
Both are SQLite files under the names the program opens (through the OleDb stand-in in stubs/OleDb).
They are rebuilt from scratch on every run. A failing statement stops the build with its file and line.
"""
import os
import sqlite3
import sys

HERE = os.path.dirname(os.path.abspath(__file__))
SQL_DIR = os.path.join(HERE, "..", "data", "sql")


def statements(path):
    """Yields (line, statement) for each complete statement of the file."""
    with open(path, encoding="utf-8") as f:
        text = f.read()
    buf = ""
    start = 1
    line = 1
    for chunk in text.splitlines(keepends=True):
        if not buf.strip():
            start = line
        buf += chunk
        line += 1
        if sqlite3.complete_statement(buf):
            yield start, buf
            buf = ""
    if buf.strip() and not all(l.strip().startswith("--") or not l.strip() for l in buf.splitlines()):
        yield start, buf


def build(target, files):
    for suffix in ("", "-wal", "-shm", "-journal"):
        if os.path.exists(target + suffix):
            os.remove(target + suffix)
    con = sqlite3.connect(target)
    try:
        for path in files:
            for line, stmt in statements(path):
                try:
                    con.execute(stmt)
                except sqlite3.Error as e:
                    sys.exit("make_db: %s:%d: %s" % (os.path.relpath(path), line, e))
        con.commit()
        # Readers left open by the program must not lock out its writers (Jet locks per page).
        con.execute("PRAGMA journal_mode=WAL")
    finally:
        con.close()


def main():
    if len(sys.argv) != 2:
        sys.exit("usage: python3 tools/make_db.py <outdir>")
    outdir = sys.argv[1]
    os.makedirs(outdir, exist_ok=True)
    names = sorted(n for n in os.listdir(SQL_DIR) if n.lower().endswith(".sql"))
    schema = os.path.join(SQL_DIR, "schema.sql")
    rest = [os.path.join(SQL_DIR, n) for n in names if n.lower() not in ("schema.sql", "structure.sql")]
    build(os.path.join(outdir, "TALMERO.MDB"), [schema] + rest)
    build(os.path.join(outdir, "Structure.mdb"), [os.path.join(SQL_DIR, "Structure.sql")])


if __name__ == "__main__":
    main()
