<?php
// SqlWeb server stand-in (see common.php): runs a statement. A result's first maxrows rows are
// answered; the rest are kept for morerows. SQLite has no TOP, so SELECT TOP n becomes a SELECT
// with LIMIT n.
require 'common.php';

$sql = preg_replace('/^\s*SELECT\s+TOP\s+(\d+)\s+(.*?);?\s*$/is', 'SELECT $2 LIMIT $1', $_POST['sql']);
try {
    $stmt = db('SQL')->query($sql);
    $n = $stmt->columnCount();
    if ($n == 0) {
        reply('SQL', 0, array('rows_affected' => $stmt->rowCount()));
    }
    $metas = array();
    for ($i = 0; $i < $n; $i++) {
        $metas[] = $stmt->getColumnMeta($i);
    }
    $rows = $stmt->fetchAll(PDO::FETCH_NUM);
    $cols = array();
    foreach ($metas as $i => $m) {
        $sample = null;
        foreach ($rows as $r) {
            if ($r[$i] !== null) {
                $sample = $r[$i];
                break;
            }
        }
        $cols[] = array($m['name'], ado_type(isset($m['sqlite:decl_type']) ? $m['sqlite:decl_type'] : '', $sample));
    }
    $_SESSION['cols'] = $cols;
    next_rows('SQL', $rows, (int)$_POST['maxrows']);
} catch (PDOException $e) {
    error_reply('SQL', $e->getMessage());
}
