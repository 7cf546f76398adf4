#!/usr/bin/env python3
# Stand-in for the work efficiency assessment program (WorkEfficiencyAssessment main.py) that
# FormEfficiency runs ("DI įrankiai" → efficiency): a small working replacement, standard library
# and the mysql client only. It sums the recorded work (work_efficiency) per worker, month,
# product and operation and rewrites work_efficiency_agg: made and spoilt quantities, hours
# (total_time), Total = made + spoilt, Quality / Error = made / spoilt share of Total (%),
# Productivity = made per hour, Effectiveness = Quality share x Productivity / the mean
# Productivity of all workers on that product and operation in that month (1 = average) and
# Effectiveness_Score = Effectiveness x 100. It then uploads the graphs
# efektyvumas_pagal_darbuotoja.html and efektyvumas_pagal_operacija.html (mean Effectiveness per
# worker and per operation) to the FTP server of catalogue_login (public_html/AiGrafikai/), where
# the form's graph buttons fetch them.
# Connection: the five arguments "server database user password port" if given, else those the
# program that started it (cytano.exe) was started with, else 127.0.0.1 cytano cytano cytano 3306.
import ftplib
import html
import io
import os
import subprocess
import sys
from collections import defaultdict
from decimal import Decimal, ROUND_HALF_UP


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


def r2(value):
    return Decimal(value).quantize(Decimal('0.01'), ROUND_HALF_UP)


def graph(title, means):
    """A bar per name and month: means is {(name, month): effectiveness}."""
    bars = sorted(means.items())
    top = max([Decimal(1)] + [v for _, v in bars])
    rects = ''.join('<rect x="%d" y="%d" width="30" height="%d" fill="steelblue"/>'
                    '<text x="%d" y="295" font-size="9" text-anchor="middle">%s</text>'
                    '<text x="%d" y="307" font-size="9" text-anchor="middle">%s</text>'
                    % (50 + 40 * i, 280 - int(250 * v / top), int(250 * v / top), 65 + 40 * i, html.escape(k[0][:10]),
                       65 + 40 * i, k[1])
                    for i, (k, v) in enumerate(bars))
    rows = ''.join('<tr><td>%s</td><td>%s</td><td>%s</td></tr>' % (html.escape(k[0]), k[1], v) for k, v in bars)
    return ('<!DOCTYPE html><html><head><meta charset="utf-8"><title>%s</title></head><body><h1>%s</h1>'
            '<svg width="%d" height="320">%s</svg><table border="1"><tr><th></th><th>Mėnuo</th>'
            '<th>Efektyvumas</th></tr>%s</table></body></html>'
            % (title, title, 40 * len(bars) + 80, rects, rows))


def main():
    db = connection()
    groups = sql(db, """
        SELECT w.darbuotojo_id, DATE_FORMAT(w.`data`, '%Y-%m'), w.gaminio_id, w.operacijos_id,
          SUM(w.pagamintas_kiekis), SUM(w.sugadintas_kiekis), SUM(w.trukme),
          TRIM(CONCAT(IFNULL(d.d_var, ''), ' ', IFNULL(d.d_pav, ''))),
          IFNULL((SELECT z.pr_pavad FROM goods_v g JOIN pr_zodynas z ON z.pr_id = g.pr_id WHERE g.prid = w.operacijos_id), '')
        FROM work_efficiency w LEFT JOIN dar d ON d.darid = w.darbuotojo_id
        GROUP BY w.darbuotojo_id, 2, w.gaminio_id, w.operacijos_id;""")
    rows = []
    for worker, month, product, operation, made, spoilt, minutes, name, opname in groups:
        made, spoilt, hours = Decimal(made), Decimal(spoilt), Decimal(minutes) / 60
        total = made + spoilt
        quality = made / total if total else Decimal(0)
        rows.append(dict(worker=worker, month=month, product=product, operation=operation, made=made,
                         spoilt=spoilt, hours=hours, total=total, quality=quality,
                         productivity=made / hours if hours else Decimal(0), name=name, opname=opname))
    mean = defaultdict(list)
    for r in rows:
        mean[r['month'], r['product'], r['operation']].append(r['productivity'])
    values = []
    for r in rows:
        ps = mean[r['month'], r['product'], r['operation']]
        average = sum(ps) / len(ps)
        r['effectiveness'] = r['quality'] * r['productivity'] / average if average else Decimal(0)
        values.append('(%s, %s, %s, %s, %s, %s, %s, %s, %s, %s, %s, %s, %s)' % (
            int(r['worker']), "'%s'" % r['month'], int(r['product']), int(r['operation']), r2(r['made']),
            r2(r['spoilt']), r2(r['hours']), r2(r['total']), r2(r['quality'] * 100),
            r2(100 - r['quality'] * 100 if r['total'] else 0), r2(r['productivity']), r2(r['effectiveness']),
            r2(r['effectiveness'] * 100)))
    sql(db, 'DELETE FROM work_efficiency_agg;\n' + (
        'INSERT INTO work_efficiency_agg (darbuotojo_id, `data`, gaminio_id, operacijos_id, pag_kiekis_sum, '
        'sug_kiekis_sum, total_time, Total, Quality, Error, Productivity, Effectiveness, Effectiveness_Score) '
        'VALUES\n%s;' % ',\n'.join(values) if values else ''))
    for file, title, key in (('efektyvumas_pagal_darbuotoja.html', 'Efektyvumas pagal darbuotoją', 'name'),
                             ('efektyvumas_pagal_operacija.html', 'Efektyvumas pagal operaciją', 'opname')):
        by = defaultdict(list)
        for r in rows:
            by[r[key], r['month']].append(r['effectiveness'])
        upload(db, file, graph(title, {k: r2(sum(v) / len(v)) for k, v in by.items()}))


if __name__ == '__main__':
    main()
