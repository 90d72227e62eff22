# Stand-in for the maker's update web server. It answers every request with a page (by default
# the sample page beside it), so the program reaches it through http_proxy=http://127.0.0.1:8080.
#   python3 stubs/update_server.py [page.html] [port]
import http.server, os, sys

page = open(sys.argv[1] if len(sys.argv) > 1 else os.path.join(os.path.dirname(__file__), "ORCA_NyuinSeikyu.html"), "rb").read()


class Handler(http.server.BaseHTTPRequestHandler):
    def do_GET(self):
        self.send_response(200)
        self.send_header("Content-Type", "text/html; charset=utf-8")
        self.end_headers()
        self.wfile.write(page)


http.server.HTTPServer(("127.0.0.1", int(sys.argv[2]) if len(sys.argv) > 2 else 8080), Handler).serve_forever()
