# Ports and paths of the services, set in this one place; sourced by the other scripts.
# The database's port, name, user and password are those of the connection string in src/Web.config.
ROOT=$(cd "$(dirname "${BASH_SOURCE[0]}")/.." && pwd)
RUN_DIR=$ROOT/.run                 # pid files, logs, sockets and nginx's temp folders
DB_DATA=$RUN_DIR/mariadb           # MariaDB's data folder, initialised on first use
DB_SOCKET=$RUN_DIR/mariadb.sock
FCGI_PORT=9116                     # fastcgi-mono-server4, on 127.0.0.1
WEB_PORT=8116                      # nginx, on 127.0.0.1
BASE_URL=http://127.0.0.1:$WEB_PORT

conn=$(sed -n 's/.*name="MLCConnection" connectionString="\([^"]*\)".*/\1/p' "$ROOT/src/Web.config")
setting() { printf '%s' "$conn" | tr ';' '\n' | sed -n "s/^$1=//p"; }
DB_PORT=$(setting Port)
DB_NAME=$(setting Database)
DB_USER=$(setting 'User ID')
DB_PASSWORD=$(setting Password)
export BASE_URL
