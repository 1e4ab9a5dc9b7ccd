#!/bin/bash
# Stand-in for Windows' ODBC Data Source Administrator, for running the program under Mono.
# It creates a small SQLite sample database, registers a DSN for it with unixODBC (the user's
# ~/.odbc.ini, Debian's SQLite3 ODBC driver) and lists that DSN in Mono's registry under
# Software\ODBC\ODBC.INI\ODBC Data Sources, in the user hive (Local) and, when it can write
# there, in the machine hive (System), where the program's OdbcDB.GetDSNList looks.
# Use: bash stubs/odbc-admin.sh [DSN name] [database file]
set -e
DSN="${1:-QuickQuerySample}"
DB="${2:-$HOME/.quickquery/sample.db}"
mkdir -p "$(dirname "$DB")"
rm -f "$DB"

# Customers: 25 rows, so the ten-row limit of an unregistered copy shows.
# Statuses (numeric codes) and Regions (text codes): code/description tables.
{
  echo "CREATE TABLE Customers (Id INTEGER PRIMARY KEY, Name TEXT, City TEXT);"
  cities=(Boston Denver Austin Seattle Chicago)
  for i in $(seq 1 25); do
    echo "INSERT INTO Customers VALUES ($i, 'Customer $i', '${cities[$((i % 5))]}');"
  done
  echo "CREATE TABLE Statuses (Code INTEGER, [Desc] TEXT);"
  echo "INSERT INTO Statuses VALUES (1, 'Open'); INSERT INTO Statuses VALUES (2, 'Closed');"
  echo "CREATE TABLE Regions (Code TEXT, [Desc] TEXT);"
  echo "INSERT INTO Regions VALUES ('A', 'North'); INSERT INTO Regions VALUES ('B', 'South');"
} | sqlite3 "$DB"

printf '[%s]\nDriver=SQLite3\nDatabase=%s\n' "$DSN" "$DB" > /tmp/odbc-admin-$$.ini
odbcinst -i -s -h -f /tmp/odbc-admin-$$.ini
rm -f /tmp/odbc-admin-$$.ini

# csharp can fail on its way out after the work is done, so its own last line is checked instead.
listed=$(csharp -e "
var path = @\"Software\\ODBC\\ODBC.INI\\ODBC Data Sources\";
Microsoft.Win32.Registry.CurrentUser.CreateSubKey(path).SetValue(\"$DSN\", \"SQLite3\");
try { Microsoft.Win32.Registry.LocalMachine.CreateSubKey(path).SetValue(\"$DSN\", \"SQLite3\"); }
catch (Exception e) { Console.WriteLine(\"System DSN not listed: \" + e.Message); }
Console.WriteLine(\"listed\");
" 2>&1) || true
echo "$listed" | grep -q '^listed$' || { echo "$listed"; exit 1; }
echo "$listed" | grep -v '^listed$' || true
echo "DSN $DSN -> $DB"
