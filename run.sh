#!/usr/bin/env bash
# Facturacion-E on Debian with Mono: installs what is needed, builds, installs the programs and the
# stand-ins into the C:\ZalvoTix-E tree (/C:/ZalvoTix-E), starts the services, then
#   ./run.sh test                          runs the tests
#   ./run.sh start <program> [arguments]   starts one program, e.g. ./run.sh start FE/Facturacion-E.exe EJEMPLO
set -euo pipefail
cd "$(dirname "$0")"
FUENTES=$PWD

# Settings of this machine: the ODBC data source, the sa password, the sample company and the local servers.
DSN=FACTE
BASE=facte
SA_CLAVE=Clave.123
EMPRESA=EJEMPLO
SMTP=127.0.0.1
SMTP_PUERTO=2525
FTP=127.0.0.1:2121
FTP_USUARIO=facte
FTP_CLAVE=Ftp.123
FIRMA_CLAVE=Firma.123
RAIZ=/C:/ZalvoTix-E
RUTAS=/usr/local/lib/rutas_windows.so   # outside the tree: LD_PRELOAD takes no ":" in a path
SERVICIOS=/var/tmp/facturacion-e   # mail received, FTP root, printed tickets
export LANG=es_MX.UTF-8 MONO_IOMAP=all MONO_WINFORMS_XIM_STYLE=disabled DOTNET_CLI_TELEMETRY_OPTOUT=1 DOTNET_NOLOGO=1

instalar_paquetes() {
  local faltan=()
  for p in gcc mono-complete mariadb-server unixodbc odbc-mariadb xvfb xdotool xclip imagemagick poppler-utils \
           cups printer-driver-cups-pdf python3-aiosmtpd python3-pyftpdlib openssl; do
    dpkg -s "$p" >/dev/null 2>&1 || faltan+=("$p")
  done
  if [ ${#faltan[@]} -gt 0 ]; then
    apt-get update -qq
    DEBIAN_FRONTEND=noninteractive apt-get install -y -qq "${faltan[@]}" >/dev/null
  fi
}

compilar() {
  dotnet build Facturacion-E.slnx -nologo -v q
}

# Each program goes where the code looks for it. The programs run with rutas_windows.so preloaded,
# which turns their C:\ZalvoTix-E\... paths into paths of this tree.
instalar_programas() {
  mkdir -p "$RAIZ/FE" "$RAIZ/log" "$RAIZ/visor" "$RAIZ/configuraciones" "$RAIZ/respaldos"
  gcc -shared -fPIC -O2 -o "$RUTAS" stubs/rutas_windows/rutas_windows.c -ldl
  cp -r 001_FacturacionE/src/bin/Debug/net48/. "$RAIZ/FE/"
  cp -r 002_RegistraErrorNube/src/bin/Debug/net48/. 003_firmarnuevo/src/bin/Debug/net48/. 004_emailftp/src/bin/Debug/net48/. "$RAIZ/"
  cp -r stubs/firmador/bin/Debug/net48/. stubs/envia_comprobante/bin/Debug/net48/. stubs/actualiza_registro/bin/Debug/net48/. "$RAIZ/"
  cp "$RAIZ/envia_comprobante.exe" "$RAIZ/envia_comprobante_manualmente.exe"
  chmod +x "$RAIZ"/*.exe "$RAIZ"/FE/*.exe   # Mono starts only an executable file
  install -m 755 stubs/firmarnuevo.jar "$RAIZ/firmarnuevo.jar"
  install -m 755 stubs/visor "$RAIZ/visor/visor"
  mkdir -p /z:   # FrmPdfCeldas writes its PDFs to z:\
}

iniciar_servicios() {
  if [ -z "${DISPLAY:-}" ]; then
    export DISPLAY=:97
    pgrep -f "Xvfb $DISPLAY" >/dev/null || { Xvfb $DISPLAY -screen 0 1600x1000x24 >/dev/null 2>&1 & sleep 2; }
  fi
  # MariaDB speaking the SQL Server dialect the programs use, and the ODBC data source.
  printf '[mysqld]\nsql_mode=MSSQL\nlower_case_table_names=1\nbind-address=127.0.0.1\n' > /etc/mysql/mariadb.conf.d/90-facturacion.cnf
  mariadb -e 'select 1' >/dev/null 2>&1 || service mariadb start >/dev/null
  printf '[%s]\nDriver=MariaDB Unicode\nServer=localhost\nDatabase=%s\nCharset=utf8mb4\n' "$DSN" "$BASE" > /etc/odbc.ini
  if ! mariadb -e "use $BASE" 2>/dev/null; then
    mariadb -e "create database $BASE; create user if not exists 'sa'@'localhost' identified by '$SA_CLAVE'; grant all on *.* to 'sa'@'localhost'"
    mariadb "$BASE" < 001_FacturacionE/db/schema.sql
    mariadb "$BASE" < 001_FacturacionE/db/datos_ejemplo.sql
  fi
  # Local mail and FTP servers.
  mkdir -p "$SERVICIOS"/correo/{tmp,new,cur} "$SERVICIOS/ftp/misfacturas" "$SERVICIOS/ftp/respaldos"   # correo is a Maildir
  pgrep -f "aiosmtpd.*$SMTP_PUERTO" >/dev/null || (cd "$SERVICIOS" && setsid /usr/bin/python3 -m aiosmtpd -n -l "$SMTP:$SMTP_PUERTO" -c aiosmtpd.handlers.Mailbox "$SERVICIOS/correo" </dev/null >/dev/null 2>&1 &)
  pgrep -f "pyftpdlib.*${FTP#*:}" >/dev/null || (setsid /usr/bin/python3 -m pyftpdlib -i "${FTP%:*}" -p "${FTP#*:}" -w -d "$SERVICIOS/ftp" -u "$FTP_USUARIO" -P "$FTP_CLAVE" </dev/null >/dev/null 2>&1 &)
  # The ticket printer: a CUPS queue that prints to a PDF file in $SERVICIOS/tickets.
  mkdir -p "$SERVICIOS/tickets" && chmod 1777 "$SERVICIOS/tickets"
  sed -i -e "s#^Out .*#Out $SERVICIOS/tickets#" -e 's/^#\?Label .*/Label 2/' /etc/cups/cups-pdf.conf
  pgrep -x cupsd >/dev/null || cupsd
  lpstat -p Ticketera >/dev/null 2>&1 || lpadmin -p Ticketera -E -v cups-pdf:/ -m lsb/usr/cups-pdf/CUPS-PDF_noopt.ppd 2>/dev/null
  sleep 1
}

# The sample company's settings, as the configuration screen saves them (Mono keeps them under ~/.mono/registry).
ajustes_empresa() {
  local reg="$HOME/.mono/registry/CurrentUser/software/vb and vba program settings/facturacion-e"
  local sec="$reg/$(echo "$EMPRESA" | tr 'A-Z' 'a-z')"
  [ -f "$sec/values.xml" ] && return
  mkdir -p "$reg/empresas" "$sec"
  printf '<values>\n<value name="Empresa1" type="string">%s</value>\n</values>\n' "$EMPRESA" > "$reg/empresas/values.xml"
  {
    echo '<values>'
    while IFS='=' read -r k v; do echo "<value name=\"$k\" type=\"string\">$v</value>"; done <<EOF
Nombre_odbc=$DSN
Clave_odbc=$SA_CLAVE
Nombre_sistema_infaco_relacionado=$EMPRESA
Directorio_empresa=
Estatus_facturacion=SI
Segundos_de_espera=30
Ambiente=Pruebas
Obligado_contabilidad=SI
Tipo_empresa=GENERAL
Ftp_dominio=$FTP
Usuario_ftp_dominio=$FTP_USUARIO
Clave_ftp_dominio=$FTP_CLAVE
Metodo_FTP=B
Email_empresa=facturas@ejemplo.test
Puerto_email=$SMTP_PUERTO
Host_email=$SMTP
Clave_email=Correo.123
Acrobat_reader_ubicacion=C:\ZalvoTix-E\visor\visor
Impresora_ticketera=Ticketera
Copias_ticketera=1
Texto_para_email=Gracias por su compra.
SSL_envio_email=NO
Advertir=False
EOF
    echo '</values>'
  } > "$sec/values.xml"
  mkdir -p "$RAIZ/Docs/$EMPRESA/firmados" "$RAIZ/Docs/$EMPRESA/autorizados" "$RAIZ/Docs/$EMPRESA/pdfs"
  # A self-signed test certificate in the company's firma folder (and the default one), in the PKCS#12
  # encryption that Mono reads.
  local firma="$RAIZ/firma/${EMPRESA}D" tmp
  tmp=$(mktemp -d)
  mkdir -p "$firma"
  openssl req -x509 -newkey rsa:2048 -nodes -keyout "$tmp/clave.pem" -out "$tmp/certificado.pem" -days 730 \
    -subj "/CN=COMERCIAL EJEMPLO S.A./serialNumber=1790011223001" 2>/dev/null
  openssl pkcs12 -export -legacy -inkey "$tmp/clave.pem" -in "$tmp/certificado.pem" -out "$firma/certificado.p12" -passout "pass:$FIRMA_CLAVE"
  printf '%s' "$FIRMA_CLAVE" > "$firma/clave.txt"
  cp "$firma/certificado.p12" "$firma/clave.txt" "$RAIZ/firma/"
  rm -rf "$tmp"
}

accion=${1:-}
case "$accion" in
  test)
    instalar_paquetes; compilar; instalar_programas; iniciar_servicios; ajustes_empresa
    resultado=0
    # The tests run in a process group of their own; ending it afterwards ends the programs they
    # started that wait for a user, and nothing else.
    cd /
    LD_PRELOAD=$RUTAS setsid dotnet test "$FUENTES/Facturacion-E.slnx" --no-build -nologo </dev/null &
    grupo=$!
    wait $grupo || resultado=$?
    kill -- -$grupo 2>/dev/null || true
    exit $resultado
    ;;
  start)
    [ $# -ge 2 ] || { echo "usage: ./run.sh start <program> [arguments]"; exit 2; }
    instalar_paquetes; compilar; instalar_programas; iniciar_servicios; ajustes_empresa
    programa=$2; shift 2
    cd / && LD_PRELOAD=$RUTAS exec mono "$RAIZ/$programa" "$@" </dev/null
    ;;
  *)
    echo "usage: ./run.sh test | ./run.sh start <program> [arguments]"; exit 2
    ;;
esac
