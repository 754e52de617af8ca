#!/usr/bin/env python3
"""Writes src/prompt-vorlage-offline-ddl.txt: the filter prompt with the offline DDL of the
project database, read from 008's table definitions (clsFields.TableFields.vb, helpers in clsFields.vb),
local (non-cloud) layout as clsTables.cIsCloudDB = False builds it.

Usage: python3 tools/make_prompt_template.py [yyyy-MM-dd]   (default: today)
"""
import datetime
import pathlib
import re
import sys

HERE = pathlib.Path(__file__).resolve().parent
SRC008 = HERE.parent.parent / "008_NORNERIOMultiBaseCSTables" / "src"
OUT = HERE.parent / "src" / "prompt-vorlage-offline-ddl.txt"

HEAD = """Du schreibst SQL für die Projektdatenbank von MultiBase CS.

SQL-Dialekt: {{DIALEKT}}

Aufgabe: Schreibe eine SELECT-Abfrage im Dialekt {{DIALEKT}}, die genau die Datensätze liefert, die
die folgende Filterbeschreibung verlangt. Verwende nur Tabellen und Spalten aus dem Schema unten.
Gib nur die SQL-Anweisung zurück, ohne Erklärung.

Filterbeschreibung:
{{BESCHREIBUNG}}

Schema der Projektdatenbank (offline, Tabellenversion {version})
_Stand: {stand}
Typen: GUID = eindeutige Kennung, TEXT = Langtext, BINARY = Binärdaten; übertrage sie in die Typen des Dialekts.
"""

TYPES = {"Integer": "INTEGER", "Int32": "INTEGER", "System.Int32": "INTEGER", "Boolean": "BOOLEAN",
         "System.Boolean": "BOOLEAN", "Double": "DOUBLE", "DateTime": "DATETIME",
         "System.DateTime": "DATETIME", "Object": "BINARY", "Guid": "GUID", "System.Guid": "GUID",
         "String": "VARCHAR", "System.String": "VARCHAR"}


def column(name, vbtype, length=255, not_null=False):
    t = TYPES[vbtype]
    if t == "VARCHAR":
        t = "TEXT" if length == 0 else "VARCHAR(%d)" % length
    return name + " " + t + (" NOT NULL" if not_null else "")


def helper_columns(call):
    """Columns a helper of clsFields.vb appends (local layout)."""
    m = re.match(r"(\w+)\((.*)\)\s*$", call)
    name, args = m.group(1), [a.strip() for a in m.group(2).split(",")] if m.group(2).strip() else []
    if name == "AddField_GUID":
        allow_null = len(args) > 1 and args[1] == "True"
        return [column(args[0].strip('"'), "Guid", not_null=not allow_null)]
    if name == "AddFields_Cloud":
        if args and args[0] == "True":
            return [column("Date_Create", "DateTime"), column("Date_Changed", "DateTime"),
                    column("Date_Service", "DateTime"), column("ID_Cloud", "Int32")]
        return [column("Flag_Service", "Boolean"), column("Date_Create", "DateTime"),
                column("Date_Insert", "DateTime"), column("Date_Changed", "DateTime"),
                column("Date_Service_Upload", "DateTime"), column("Date_Service_Download", "DateTime")]
    if name == "AddFields_Kategorie":
        return [column("Flag_%d" % i, "Boolean") for i in range(1, 8)]
    if name == "AddFields_Modul":
        return [column("Modul_%d" % i, "Boolean") for i in range(1, 16)]
    if name == "AddField_Visible":
        return [column("Flag_Visible", "Boolean")]
    if name == "AddField_Deleted":
        return [column("Flag_Deleted", "Boolean")]
    if name == "AddField_Deprecated":
        return [column("Flag_Deprecated", "Boolean")]
    if name == "AddField_Sort":
        return [column("ID_Sort", "Int32")]
    if name == "AddField_Euring":
        return [column("Euring", "String", int(args[3]) if len(args) > 3 else 5)]
    if name == "AddField_BirdBase":
        return [column("BirdBase", "String", int(args[3]) if len(args) > 3 else 10)]
    if name == "AddField_Reference":
        return [column("ID_Version", "Int32"), column("Flag_Sync", "Boolean"),
                column("Flag_Deleted", "Boolean"), column("Flag_DownloadQuery", "Boolean")]
    if name == "AddFields_Sprachen":
        length = int(args[4]) if len(args) > 4 else 255
        prefix = args[0].strip('"')
        return [column(prefix + "_" + s, "String", length) for s in ("German", "English", "French", "Spanish")]
    raise ValueError("unbekannter Helfer: " + call)


def name_expr(expr, loopvars):
    """Evaluates a name like "RL" & CStr(Bundesland)."""
    parts = []
    for p in expr.split("&"):
        p = p.strip()
        m = re.match(r'CStr\((\w+)\)', p)
        parts.append(str(loopvars[m.group(1)]) if m else p.strip('"'))
    return "".join(parts)


ADD = re.compile(r'_Fields\.Add\(New clsField\(_Table\.TableName, (.+?), (?:"[^"]*"|.+?), GetType\(([\w.]+)\)\)(.*)$')


def field_columns(line, loopvars):
    m = ADD.search(line)
    name = name_expr(m.group(1), loopvars)
    rest = m.group(3)
    length = re.search(r"\.FieldLength = (\d+)", rest)
    not_null = re.search(r"\.AllowNull = False", rest) is not None
    if re.search(r"\.FieldSQLType = \"LONGBINARY\"", rest):
        return [name + " BINARY"]
    return [column(name, m.group(2), int(length.group(1)) if length else 255, not_null)]


def tables():
    lines = (SRC008 / "clsFields.TableFields.vb").read_text(encoding="utf-8-sig").splitlines()
    result, current, skip, loop = {}, None, False, None
    for raw in lines:
        line = raw.split("'")[0].strip() if not raw.strip().startswith("_Fields") else raw.strip()
        if not line or raw.strip().startswith("'"):
            continue
        m = re.match(r"Case (clsTables\.eTables\.\w+(?:, clsTables\.eTables\.\w+)*)$", line)
        if m:
            current = [n.split(".")[-1] for n in m.group(1).split(", ")]
            for n in current:
                result[n] = []
            continue
        if current is None:
            continue
        if line == "If IsCloudDB Then":
            skip = True
            continue
        if line == "Else":
            skip = False
            continue
        if line == "End If":
            skip = False
            continue
        if line.startswith("End Select"):
            current = None
            continue
        if skip:
            continue
        m = re.match(r"For (\w+) As Integer = (\d+) To (\d+)", line)
        if m:
            loop = (m.group(1), int(m.group(2)), int(m.group(3)), [])
            continue
        if line == "Next" and loop:
            var, a, b, body = loop
            loop = None
            for i in range(a, b + 1):
                for l in body:
                    cols = field_columns(l, {var: i})
                    for n in current:
                        result[n].extend(cols)
            continue
        if loop:
            loop[3].append(line)
            continue
        if line.startswith("_Fields.Add("):
            cols = field_columns(line, {})
        elif re.match(r"Add\w+\(", line):
            cols = helper_columns(line)
        else:
            continue
        for n in current:
            result[n].extend(cols)
    return result


def main():
    stand = sys.argv[1] if len(sys.argv) > 1 else datetime.date.today().isoformat()
    version = re.search(r"cTableVersion As Integer = (\d+)",
                        (SRC008 / "clsTables.TableVersionTriggers.vb").read_text(encoding="utf-8-sig")).group(1)
    out = [HEAD.replace("{version}", version).replace("{stand}", stand)]
    for name, cols in sorted(tables().items(), key=lambda kv: kv[0].lower()):
        out.append("CREATE TABLE %s (\n  %s\n);\n" % (name, ",\n  ".join(cols)))
    OUT.write_text("\n".join(out), encoding="utf-8")
    print("%s: %d Tabellen" % (OUT, len(out) - 1))


if __name__ == "__main__":
    main()
