#!/bin/bash
# STAND-IN loader: puts local stand-ins of the vendor's remote databases into the local MariaDB,
# under the names the program's connection strings use (001 MDIPrincipal.InitialisationReseau.vb):
#   master (licence, sign-in, version): locagest2020 and wwwlocagest_secours2020 <- master.sql
#   web (ads, images, files, payments): wwwlocagest2020                       <- www.sql
#   geo (towns, countries):             wwwlocagest_geo                       <- geo.sql
# They hold no licence and take no registration. The version row names the version being built
# (BUILD_VERSION, else <Version>/<AssemblyVersion> of Directory.Build.props, else 1.0.0.0, the
# SDK's default assembly version), so the start offers no update.
# Also makes the login the code's connection strings name (app_user), with rights on these four
# databases only. Run as root (unix-socket login) or set MYSQL to another client command.
set -e
cd "$(dirname "$0")"
MYSQL=${MYSQL:-"mysql -uroot"}
PROPS=../../Directory.Build.props
if [ -z "$BUILD_VERSION" ] && [ -f "$PROPS" ]; then
  BUILD_VERSION=$(grep -oP '<(AssemblyVersion|Version)>\K[0-9.]+' "$PROPS" | head -1)
fi
BUILD_VERSION=${BUILD_VERSION:-1.0.0.0}
BUILD_MAJOR=${BUILD_VERSION%%.*}

for db in locagest2020 wwwlocagest_secours2020; do
  $MYSQL -e "CREATE DATABASE IF NOT EXISTS \`$db\` DEFAULT CHARACTER SET utf8mb4"
  sed -e "s/BUILD_VERSION/$BUILD_VERSION/g" -e "s/BUILD_MAJOR/$BUILD_MAJOR/g" master.sql | $MYSQL "$db"
done
$MYSQL -e "CREATE DATABASE IF NOT EXISTS \`wwwlocagest2020\` DEFAULT CHARACTER SET utf8mb4"
$MYSQL wwwlocagest2020 < www.sql
$MYSQL -e "CREATE DATABASE IF NOT EXISTS \`wwwlocagest_geo\` DEFAULT CHARACTER SET utf8mb4"
$MYSQL wwwlocagest_geo < geo.sql

for h in localhost 127.0.0.1; do
  $MYSQL -e "CREATE USER IF NOT EXISTS 'app_user'@'$h' IDENTIFIED BY 'YOUR_PASSWORD'"
  for db in locagest2020 wwwlocagest_secours2020 wwwlocagest2020 wwwlocagest_geo; do
    $MYSQL -e "GRANT SELECT, INSERT, UPDATE, DELETE ON \`$db\`.* TO 'app_user'@'$h'"
  done
done
echo "stand-ins loaded (version $BUILD_VERSION)"
