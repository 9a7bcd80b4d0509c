#!/usr/bin/env bash
# A lab for trying and testing the scans, in network namespaces of its own (run as root):
# po-scan (192.0.2.10, "scanner") and the test hosts po-h1 (192.0.2.21, "labhost1") and po-h2
# (192.0.2.22, "labhost2") hang on a bridge in po-switch. The scanning side's only links lead
# into the lab, so no packet of a scan leaves it; names come from /etc/netns/po-scan/hosts.
#   scripts/lab.sh up          creates the lab, first removing what an earlier run left
#   scripts/lab.sh run CMD...  runs CMD on the scanning side
#   scripts/lab.sh down        removes the lab
set -euo pipefail
NAMESPACES="po-scan po-h1 po-h2 po-switch"

down() {
  for ns in $NAMESPACES; do
    ip netns del "$ns" 2>/dev/null || true
    rm -rf "/etc/netns/$ns"
  done
}

host() { # namespace address mac
  ip netns add "$1"
  ip link add "$1-eth" type veth peer name "$1-sw"
  ip link set "$1-eth" netns "$1" name eth0
  ip link set "$1-sw" netns po-switch
  ip -n po-switch link set "$1-sw" master br0 up
  ip -n "$1" link set lo up
  ip -n "$1" link set eth0 address "$3"
  ip -n "$1" addr add "$2/24" dev eth0
  ip -n "$1" link set eth0 up
}

up() {
  down
  ip netns add po-switch
  ip -n po-switch link add br0 type bridge
  ip -n po-switch link set br0 up
  host po-scan 192.0.2.10 02:00:00:00:00:10
  host po-h1 192.0.2.21 02:00:00:00:00:21
  host po-h2 192.0.2.22 02:00:00:00:00:22
  # A default route to an address that no lab host holds, for the Internet connection check.
  ip -n po-scan route add default via 192.0.2.1
  mkdir -p /etc/netns/po-scan
  printf '127.0.0.1 localhost\n192.0.2.10 scanner\n192.0.2.21 labhost1\n192.0.2.22 labhost2\n' > /etc/netns/po-scan/hosts
  printf 'nameserver 127.0.0.1\n' > /etc/netns/po-scan/resolv.conf
}

case "${1:-}" in
  up) up ;;
  down) down ;;
  run) shift; exec ip netns exec po-scan "$@" ;;
  *) echo "usage: $0 up|down|run CMD..." >&2; exit 2 ;;
esac
