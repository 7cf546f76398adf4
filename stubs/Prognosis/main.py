#!/usr/bin/env python3
# Stand-in for the order forecasting program (TimeSeriesAnalysis main.py) that FormPrognosis runs
# ("DI įrankiai" → prognosis): a small working replacement, standard library and the mysql client
# only. It reads the customer orders per month as the form shows them (uz 'U'/'W' with their
# turuz lines, none deleted), fits a straight line by least squares to the last 24 months up to
# the current one, and rewrites time_series_results with the fitted value of those months and the
# forecast of the 6 months after the current one (orders, and all products in
# tkiek_sum_ne_matuojami_komplektuojami: the split into measured / assembled products is not known
# here). It then uploads the graph uzsakymu_prognozes.html to the FTP server of catalogue_login
# (public_html/AiGrafikai/), where the form's graph button fetches it.
# Connection: the five arguments "server database user password port" if given, else those the
# program that started it (cytano.exe) was started with, else 127.0.0.1 cytano cytano cytano 3306.
import datetime
import ftplib
import io
import os
import subprocess
import sys

WINDOW, HORIZON = 24, 6


def connection():
    if len(sys.argv) >= 6:
        return sys.argv[1:6]
    try:
        with open('/proc/%d/cmdline' % os.getppid(), 'rb') as f:
            argv = f.read().decode('utf-8').split('\0')
        i = next(i for i, a in enumerate(argv) if a.lower().endswith('.exe'))
        if len(argv) > i + 5:
            return argv[i + 1:i + 6]
    except (OSError, StopIteration):
        pass
    return ['127.0.0.1', 'cytano', 'cytano', 'cytano', '3306']


def sql(db, statements):
    host, database, user, password, port = db
    out = subprocess.run(['mysql', '--batch', '--raw', '--skip-column-names', '--default-character-set=utf8mb4',
                          '-h', host, '-P', port, '-u', user, database], input=statements, text=True,
                         capture_output=True, check=True, env=dict(os.environ, MYSQL_PWD=password)).stdout
    return [line.split('\t') for line in out.splitlines()]


def upload(db, name, text):
    row = sql(db, "SELECT IFNULL(xftpserv, ''), IFNULL(xftpserv_par, '') FROM catalogue_login LIMIT 1;")
    if not row or not row[0][0]:
        return
    server, login = row[0][0].replace('ftp://', '').split('/')[0], row[0][1].split(';', 1)
    host, _, port = server.partition(':')
    with ftplib.FTP() as ftp:
        ftp.connect(host, int(port or 21))
        ftp.login(login[0].strip(), login[1].strip() if len(login) > 1 else '')
        for folder in ('public_html', 'AiGrafikai'):
            if folder not in ftp.nlst():
                ftp.mkd(folder)
            ftp.cwd(folder)
        ftp.storbinary('STOR ' + name, io.BytesIO(text.encode('utf-8')))


def month_add(month, n):
    y, m = divmod(month[0] * 12 + month[1] - 1 + n, 12)
    return y, m + 1


def fit(values):
    """Least-squares line through the points (0, v0), (1, v1)…; returns a function of the index."""
    n = len(values)
    mx, my = (n - 1) / 2, sum(values) / n
    sxx = sum((x - mx) ** 2 for x in range(n))
    b = sum((x - mx) * (v - my) for x, v in enumerate(values)) / sxx if sxx else 0
    return lambda x: max(0.0, my + b * (x - mx))


def graph(months, actual, forecast):
    width, height, top = 40 * len(months) + 60, 320, max([1] + [v for v in actual + forecast if v is not None])
    x = lambda i: 50 + 40 * i + 20
    y = lambda v: 280 - 250 * v / top
    line = lambda vs: ' '.join('%d,%d' % (x(i), y(v)) for i, v in enumerate(vs) if v is not None)
    labels = ''.join('<text x="%d" y="300" font-size="9" text-anchor="middle">%s</text>' % (x(i), m)
                     for i, m in enumerate(months))
    rows = ''.join('<tr><td>%s</td><td>%s</td><td>%.0f</td></tr>' % (m, '' if a is None else a, f)
                   for m, a, f in zip(months, actual, forecast))
    return ('<!DOCTYPE html><html><head><meta charset="utf-8"><title>Užsakymų prognozė</title></head><body>'
            '<h1>Užsakymų prognozė</h1><svg width="%d" height="%d">'
            '<polyline points="%s" fill="none" stroke="steelblue" stroke-width="2"/>'
            '<polyline points="%s" fill="none" stroke="orange" stroke-width="2" stroke-dasharray="5,3"/>%s</svg>'
            '<p><span style="color:steelblue">užsakymai</span>, <span style="color:orange">prognozė</span></p>'
            '<table border="1"><tr><th>Mėnuo</th><th>Užsakymų</th><th>Prognozė</th></tr>%s</table></body></html>'
            % (width, height, line(actual), line(forecast), labels, rows))


def main():
    db = connection()
    actual = {r[0]: (int(r[1]), float(r[2])) for r in sql(db, """
        SELECT DATE_FORMAT(uz.uzdat, '%Y-%m'), COUNT(DISTINCT uz.uzid), IFNULL(SUM(tu.tkiek), 0)
        FROM turuz tu JOIN uz ON tu.uzid = uz.uzid AND tu.del_date IS NULL
        WHERE uz.uzpoz IN ('U', 'W') AND uz.del_date IS NULL AND uz.uzdat IS NOT NULL
        GROUP BY 1;""")}
    today = datetime.date.today()
    months = [month_add((today.year, today.month), n) for n in range(1 - WINDOW, HORIZON + 1)]
    keys = ['%04d-%02d' % m for m in months]
    history = [actual.get(k, (0, 0.0)) for k in keys[:WINDOW]]
    orders, products = fit([h[0] for h in history]), fit([h[1] for h in history])
    values = ',\n'.join("('%s-01', %.2f, 0, %d)" % (k, products(i), int(orders(i) + 0.5)) for i, k in enumerate(keys))
    sql(db, 'DELETE FROM time_series_results;\nINSERT INTO time_series_results (`Year_Month`, '
            'tkiek_sum_ne_matuojami_komplektuojami, tkiek_sum_matuojami_komplektuojami, uzsakymu_sk_per_men) '
            'VALUES\n%s;' % values)
    upload(db, 'uzsakymu_prognozes.html',
           graph(keys, [actual[k][0] if k in actual else (0 if i < WINDOW else None) for i, k in enumerate(keys)],
                 [int(orders(i) + 0.5) for i in range(len(keys))]))


if __name__ == '__main__':
    main()
