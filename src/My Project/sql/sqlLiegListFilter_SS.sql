SELECT * FROM (
  SELECT l.LIEGID, l.WIRTSCHAFTSKOERPER AS "Wirtschaftskoerper", l.ADRESSE AS "Adresse", l.EIGENTUEMER AS "Eigentuemer",
         (SELECT count(*)::integer FROM T_FM_PARKPLATZERHEBUNG e WHERE e.LIEGID = l.LIEGID) AS "zugewBoegen",
         (SELECT count(*)::integer FROM T_OBJEKT o WHERE o.LIEGID = l.LIEGID) AS liegcnt,
         l.DATUM_ERINNERUNG AS "Datum_erinnerung"
  FROM T_LIEGENSCHAFT l
) lg
WHERE isnull(lg.LIEGID, '')::citext Like @liegid
  AND isnull(lg."Wirtschaftskoerper", '') Like @weinheit
  AND isnull(lg."Adresse", '') Like @adr
  AND isnull(lg."Eigentuemer", '') Like @eig
  AND lg."zugewBoegen"::varchar Like @parkcnt
  AND EXISTS (SELECT 1 FROM (SELECT isnull(o.OBJEKTTYP, '') AS objekttyp FROM T_OBJEKT o WHERE o.LIEGID = lg.LIEGID
                             UNION ALL SELECT ''::citext WHERE NOT EXISTS (SELECT 1 FROM T_OBJEKT o2 WHERE o2.LIEGID = lg.LIEGID)) ot
              WHERE ot.objekttyp Like @objtyp)
ORDER BY lg.LIEGID
