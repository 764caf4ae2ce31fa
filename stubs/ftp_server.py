"""Stand-in for the FTP server that KBFocusDemo downloads every file from.

Builds the served folder from stubs/ (Focus.zip with the Focus.exe stand-in, default.zip and the
fifteen brand zips, demoimages.zip and images.zip), serves it read-only to anonymous users on
127.0.0.1:2121, runs the command given after the script's name with the served folder in FTP_SERVED,
and stops when that command ends.
Run it with /usr/bin/python3, which has Debian's python3-pyftpdlib."""
import os, subprocess, sys, tempfile, threading, zipfile
from pyftpdlib.authorizers import DummyAuthorizer
from pyftpdlib.handlers import FTPHandler
from pyftpdlib.servers import FTPServer

CONFIGS = ["default", "ATS_Config", "BF_Config", "BLI_Config", "CSC_Config", "EP_Config", "FRU_Config", "GS_Config",
           "KCT_Config", "LD_Config", "NRG_Config", "PLS_Config", "SS_Config", "SCS_Config", "TT_Config", "TE_Config"]
IMAGES = {"demoimages": ["demo.txt"], "images": ["full1.txt", "full2.txt"]}

build = tempfile.mkdtemp(prefix="Focus-")
served = os.environ["FTP_SERVED"] = tempfile.mkdtemp(prefix="ftp-")
subprocess.run(["dotnet", "build", os.path.join(os.path.dirname(os.path.abspath(__file__)), "Focus"), "-o", build,
                "-nologo", "-v", "q"], check=True)
with zipfile.ZipFile(os.path.join(served, "Focus.zip"), "w") as z:
    z.write(os.path.join(build, "Focus.exe"), "Focus.exe")
for name in CONFIGS:
    with zipfile.ZipFile(os.path.join(served, name + ".zip"), "w") as z:
        z.writestr("config/" + name + ".txt", name + " configuration\n")
for name, files in IMAGES.items():
    with zipfile.ZipFile(os.path.join(served, name + ".zip"), "w") as z:
        for file in files:
            z.writestr("images/" + file, name + " " + file + "\n")

authorizer = DummyAuthorizer()
authorizer.add_anonymous(served)
FTPHandler.authorizer = authorizer
server = FTPServer(("127.0.0.1", 2121), FTPHandler)
threading.Thread(target=server.serve_forever, daemon=True).start()
sys.exit(subprocess.call(sys.argv[1:]))
