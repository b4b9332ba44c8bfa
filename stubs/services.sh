# Starts the stand-ins that runs and tests need (sourced by build.sh and stubs/start.sh).
#   start_services DIR PORT   SQL Server stand-in on 127.0.0.1:PORT with its database G5.db in DIR (made from g5.sql
#                             when missing), the AI server stand-in (stubs/ai), the web stand-ins (stubs/web) and
#                             the CUPS printer PDF (stubs/cups.sh)
#   stop_services             stops what start_services started in this shell
SQL_PASSWORD=Fennedex-Local-1
_root=$(cd "$(dirname "${BASH_SOURCE[0]}")/.." && pwd)
_pids=()
start_services() {
  local dir=$1 port=${2:-1433}
  mkdir -p "$dir"
  if ! (exec 3<>/dev/tcp/127.0.0.1/$port) 2>/dev/null; then
    dotnet "$_root/stubs/SqlServer/bin/Debug/net10.0/SqlServer.dll" --port "$port" --db "$dir/G5.db" \
      --schema "$_root/003_Fennedex/src/g5.sql" --user sa --password "$SQL_PASSWORD" --database G5 --backup "$dir" \
      >"$dir/sqlserver.log" 2>&1 &
    _pids+=($!)
    for _ in $(seq 100); do (exec 3<>/dev/tcp/127.0.0.1/$port) 2>/dev/null && break; sleep 0.2; done
  fi
  if ! (exec 3<>/dev/tcp/127.0.0.1/5001) 2>/dev/null; then
    /usr/bin/python3 "$_root/stubs/ai/server.py" >"$dir/ai.log" 2>&1 &
    _pids+=($!)
    for _ in $(seq 50); do (exec 3<>/dev/tcp/127.0.0.1/5001) 2>/dev/null && break; sleep 0.2; done
  fi
  bash "$_root/stubs/web/start.sh" >"$dir/web.log" 2>&1
  sh "$_root/stubs/cups.sh" >"$dir/cups.log" 2>&1
  mkdir -p "$HOME/Desktop"  # the user's desktop folder, where the code writes its reports and exports
  # the server share \\127.0.0.1\Fennedex (stubs/Config.ini ServerName) and the folders the code writes into
  mkdir -p /127.0.0.1/Fennedex/saves /127.0.0.1/Fennedex/deleted /127.0.0.1/Fennedex/Documents
  [ -e /127.0.0.1/fennedex ] || ln -s Fennedex /127.0.0.1/fennedex
  # the WhatsApp desktop program (a host program): a process of that name for the code's "is it started" check
  if ! pgrep -x WhatsApp >/dev/null; then cp /bin/sleep "$dir/WhatsApp"; "$dir/WhatsApp" infinity & _pids+=($!); fi
}
stop_services() { [ ${#_pids[@]} = 0 ] || kill "${_pids[@]}" 2>/dev/null || true; _pids=(); }
