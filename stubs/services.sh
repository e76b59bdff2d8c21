#!/usr/bin/env bash
# Starts what the program needs on this machine and is not here (see README.md, "Stand-ins"):
# PostgreSQL with the SQL Server stand-in in front of it, the update web server, the updater
# stand-in, the mail server stand-in, the host names and the Macedonian locale. Safe to run again.
set -euo pipefail
root=$(cd "$(dirname "$0")/.." && pwd)
run="$root/.run"
mkdir -p "$run"

listening() { (exec 3<>"/dev/tcp/127.0.0.1/$1") 2>/dev/null; }
wait_port() { for _ in $(seq 1 120); do listening "$1" && return 0; sleep 0.5; done; echo "port $1 did not open" >&2; return 1; }

# Host names the code uses, all on this machine.
grep -q "sqlserver.example" /etc/hosts || echo "127.0.0.1 sqlserver.example timetracking.example vreme.example smtp.gmail.com" >> /etc/hosts

# The users' locale.
if ! locale -a | grep -qi '^mk_MK.utf8$'; then
  sed -i 's/^# *mk_MK.UTF-8 UTF-8/mk_MK.UTF-8 UTF-8/' /etc/locale.gen
  grep -q '^mk_MK.UTF-8 UTF-8' /etc/locale.gen || echo 'mk_MK.UTF-8 UTF-8' >> /etc/locale.gen
  locale-gen >/dev/null
fi

# PostgreSQL on 127.0.0.1:5433, its data in a folder of this checkout's under /var/tmp (the
# checkout itself may be out of the postgres user's reach).
pgbin=$(ls -d /usr/lib/postgresql/*/bin | sort -V | tail -n 1)
pgdata="/var/tmp/cybelio-pg-$(echo "$root" | md5sum | cut -c1-8)"
if ! listening 5433; then
  if [ ! -f "$pgdata/PG_VERSION" ]; then
    mkdir -p "$pgdata" && chown postgres "$pgdata"
    runuser -u postgres -- "$pgbin/initdb" -D "$pgdata" -U postgres --auth=trust >/dev/null
  fi
  runuser -u postgres -- "$pgbin/pg_ctl" -D "$pgdata" -o "-h 127.0.0.1 -p 5433 -k /tmp" -l "$pgdata/log" start >/dev/null
  wait_port 5433
fi

# The SQL Server stand-in on 127.0.0.1:49178; it loads db/schema.sql into a new database.
if ! listening 49178; then
  dotnet build "$root/stubs/SqlServer/SqlServer.vbproj" -nologo -v q -o "$run/sqlserver" >/dev/null
  setsid nohup dotnet "$run/sqlserver/SqlServer.dll" --pg "Host=127.0.0.1;Port=5433;Username=postgres" \
    --schema "$root/db/schema.sql" --database RabotnoVremePrirezo > "$run/sqlserver.log" 2>&1 &
  wait_port 49178
fi

# The update web server on 127.0.0.1:80, serving a copy of stubs/web.
if ! listening 80; then
  rm -rf "$run/web" && cp -r "$root/stubs/web" "$run/web"
  setsid nohup python3 -m http.server 80 --bind 127.0.0.1 --directory "$run/web" > "$run/web.log" 2>&1 &
  wait_port 80
fi

# The updater stand-in where Mono looks for C:\Pelvovex\FenbeniaVremeAdm\ProgramUpdateAdm.exe.
mkdir -p /Pelvovex/FenbeniaVremeAdm
install -m 755 "$root/stubs/updater/ProgramUpdateAdm.exe" /Pelvovex/FenbeniaVremeAdm/ProgramUpdateAdm.exe

# The mail server stand-in on 127.0.0.1:587 with STARTTLS (a certificate for smtp.gmail.com that this
# machine and Mono trust), keeping each message it receives in .run/mail.
if ! listening 587; then
  if [ ! -f "$run/smtp.crt" ]; then
    openssl req -x509 -newkey rsa:2048 -nodes -days 3650 -subj "/CN=smtp.gmail.com" \
      -addext "subjectAltName=DNS:smtp.gmail.com" -keyout "$run/smtp.key" -out "$run/smtp.crt" 2>/dev/null
  fi
  if ! cmp -s "$run/smtp.crt" /usr/local/share/ca-certificates/cybelio-smtp.crt; then
    cp "$run/smtp.crt" /usr/local/share/ca-certificates/cybelio-smtp.crt
    update-ca-certificates >/dev/null 2>&1
    cert-sync /etc/ssl/certs/ca-certificates.crt >/dev/null
  fi
  dotnet build "$root/stubs/SmtpServer/SmtpServer.vbproj" -nologo -v q -o "$run/smtpserver" >/dev/null
  OPENSSL_CONF="$root/stubs/SmtpServer/openssl.cnf" setsid nohup dotnet "$run/smtpserver/SmtpServer.dll" \
    --cert "$run/smtp.crt" --key "$run/smtp.key" --mail "$run/mail" > "$run/smtp.log" 2>&1 &
  wait_port 587
fi
