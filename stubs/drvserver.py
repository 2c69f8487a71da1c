#!/usr/bin/env python3
"""Stand-in for the driver server http://drivers.example:88/drv2019/ (the real one is not reachable here).

Builds the vendor setup stand-in (stubs/setup) as setup.exe, makes one zip per driver file of the
catalogue src/ojp.xml (its INF from stubs/driver.inf, naming the models as drivers, and setup.exe under
the row's setup name where the row names one), serves them with ojp.xml and ojp.xsd under drv2019/ on
port 88 with python3's http.server, and maps drivers.example to 127.0.0.1 in /etc/hosts. Run it as root.
"""
import http.server
import os
import subprocess
import tempfile
import xml.etree.ElementTree as ET
import zipfile
from functools import partial

HERE = os.path.dirname(os.path.abspath(__file__))
SRC = os.path.join(HERE, "..", "src")


def make_site(root):
    site = os.path.join(root, "drv2019")
    os.makedirs(site)
    subprocess.run(["dotnet", "build", os.path.join(HERE, "setup"), "-c", "Release", "-nologo", "-v", "q",
                    "-o", os.path.join(root, "setup")], check=True)
    setup_exe = os.path.join(root, "setup", "setup.exe")
    template = open(os.path.join(HERE, "driver.inf"), encoding="utf-8").read()
    drivers = {}
    for row in ET.parse(os.path.join(SRC, "ojp.xml")).getroot().iter("Printer"):
        maker, model, zipname, inf, setup, _ = (c.text or "" for c in row)
        drivers.setdefault(zipname, (maker, inf, setup, []))[3].append(model)
    for zipname, (maker, inf, setup, models) in drivers.items():
        lines = "\n".join('"%s"=DRIVER,%s' % (m, m.replace(" ", "_")) for m in models)
        with zipfile.ZipFile(os.path.join(site, zipname), "w") as z:
            z.writestr(inf, template.format(maker=maker, models=lines))
            if setup:
                z.write(setup_exe, setup)
    for name in ("ojp.xml", "ojp.xsd"):
        with open(os.path.join(SRC, name), "rb") as f, open(os.path.join(site, name), "wb") as out:
            out.write(f.read())


def map_host():
    with open("/etc/hosts", "r+") as hosts:
        if "drivers.example" not in hosts.read():
            hosts.write("\n127.0.0.1 drivers.example\n")


if __name__ == "__main__":
    root = tempfile.mkdtemp(prefix="drvserver-")
    make_site(root)
    map_host()
    handler = partial(http.server.SimpleHTTPRequestHandler, directory=root)
    print("serving http://drivers.example:88/drv2019/ from", root, flush=True)
    http.server.ThreadingHTTPServer(("127.0.0.1", 88), handler).serve_forever()
