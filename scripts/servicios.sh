#!/usr/bin/env bash
# Instala lo que hace falta en Debian y levanta los servicios del programa:
# PostgreSQL con la base de datos, el sustituto de SQL Server (stubs/SqlServer), el servidor SMTP
# y una impresora PDF de CUPS (la vista previa de Mono pide una impresora instalada).
# Uso: source scripts/servicios.sh; servicios BASE PUERTO_SQL PUERTO_SMTP [nueva]
set -e
RAIZ="$(cd "$(dirname "${BASH_SOURCE[0]}")/.." && pwd)"

instalar() {
  local falta=""
  for p in mono-complete libgdiplus xvfb xauth python3-aiosmtpd postgresql cups printer-driver-cups-pdf; do
    dpkg -s "$p" >/dev/null 2>&1 || falta="$falta $p"
  done
  if [ -n "$falta" ]; then
    apt-get update -qq
    DEBIAN_FRONTEND=noninteractive apt-get install -y -qq --no-install-recommends $falta >/dev/null
  fi
}

escucha() { (echo >"/dev/tcp/127.0.0.1/$1") 2>/dev/null; }

esperar() { for _ in $(seq 1 60); do escucha "$1" && return 0; sleep 0.5; done; echo "no responde el puerto $1"; return 1; }

servicios() {
  local bd=$1 sql=$2 smtp=$3 nueva=$4
  instalar
  pgrep -x cupsd >/dev/null || cupsd
  for _ in $(seq 1 20); do lpstat -r >/dev/null 2>&1 && break; sleep 0.5; done
  lpstat -p PDF >/dev/null 2>&1 || { lpadmin -p PDF -v cups-pdf:/ -E -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd; lpadmin -d PDF; } 2>/dev/null
  local ver; ver=$(ls /etc/postgresql | sort -n | tail -1)
  pg_ctlcluster "$ver" main start 2>/dev/null || true
  esperar 5432
  su postgres -c "psql -q -c \"DO \\\$\\\$ BEGIN IF NOT EXISTS (SELECT FROM pg_roles WHERE rolname = 'jaltazo') THEN CREATE ROLE jaltazo LOGIN PASSWORD 'jaltazo'; END IF; END \\\$\\\$\""
  if [ -n "$nueva" ]; then
    pkill -f "SqlServer.dll $sql " 2>/dev/null || true
    su postgres -c "dropdb --if-exists --force $bd"
  fi
  if ! su postgres -c "psql -lqt" | cut -d'|' -f1 | grep -qw "$bd"; then
    su postgres -c "createdb -O jaltazo $bd"
    PGPASSWORD=jaltazo psql -h 127.0.0.1 -U jaltazo -d "$bd" -q -v ON_ERROR_STOP=1 -f "$RAIZ/db/schema.sql"
  fi
  if ! escucha "$sql"; then
    dotnet build "$RAIZ/stubs/SqlServer/SqlServer.vbproj" -nologo -v q -o "$RAIZ/stubs/SqlServer/bin/out" >/dev/null
    nohup dotnet "$RAIZ/stubs/SqlServer/bin/out/SqlServer.dll" "$sql" \
      "Host=127.0.0.1;Username=jaltazo;Password=jaltazo;Database=$bd" >"/tmp/jaltazo-sqlserver-$sql.log" 2>&1 &
    esperar "$sql"
  fi
  if [ -n "$smtp" ] && ! escucha "$smtp"; then
    mkdir -p /tmp/jaltazo-correo/cur /tmp/jaltazo-correo/new /tmp/jaltazo-correo/tmp
    nohup /usr/bin/python3 -m aiosmtpd -n -l "127.0.0.1:$smtp" -c aiosmtpd.handlers.Mailbox /tmp/jaltazo-correo \
      >/tmp/jaltazo-smtp.log 2>&1 &
    esperar "$smtp"
  fi
}
