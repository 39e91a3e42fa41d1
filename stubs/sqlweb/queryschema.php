<?php
// SqlWeb server stand-in (see common.php): the Tables, Views and Columns rowsets, from SQLite's
// catalog. The restrictions are catalog|schema|name|type; the name restricts the table.
require 'common.php';

$r = isset($_POST['restrictions']) ? explode('|', $_POST['restrictions']) : array();
$name = (isset($r[2]) && $r[2] !== '') ? $r[2] : null;
$text = array(array('TABLE_CATALOG', 202), array('TABLE_SCHEMA', 202), array('TABLE_NAME', 202));

try {
    $pdo = db('QUERY_SCHEMA');
    $tables = $pdo->prepare("SELECT name FROM sqlite_master WHERE type = ? AND substr(name, 1, 7) <> 'sqlite_' AND (? IS NULL OR name = ?) ORDER BY name");
    switch ((int)$_POST['schematype']) {
    case 20: // Tables
    case 23: // Views
        $isTable = ((int)$_POST['schematype'] == 20);
        $tables->execute(array($isTable ? 'table' : 'view', $name, $name));
        $rows = array();
        foreach ($tables->fetchAll(PDO::FETCH_COLUMN) as $t) {
            $rows[] = $isTable ? array(null, null, $t, 'TABLE') : array(null, null, $t);
        }
        $cols = $isTable ? array_merge($text, array(array('TABLE_TYPE', 202))) : $text;
        break;
    case 4: // Columns
        $tables->execute(array('table', $name, $name));
        $info = $pdo->prepare('SELECT cid, name, type, "notnull", pk FROM pragma_table_info(?)');
        $rows = array();
        foreach ($tables->fetchAll(PDO::FETCH_COLUMN) as $t) {
            $info->execute(array($t));
            foreach ($info->fetchAll(PDO::FETCH_ASSOC) as $c) {
                // COLUMN_FLAGS: 32768 marks a key column.
                $rows[] = array(null, null, $t, $c['name'], $c['cid'] + 1, $c['pk'] ? 32768 : 0, !$c['notnull'], ado_type($c['type'], null), null);
            }
        }
        $cols = array_merge($text, array(array('COLUMN_NAME', 202), array('ORDINAL_POSITION', 19), array('COLUMN_FLAGS', 19),
            array('IS_NULLABLE', 11), array('DATA_TYPE', 18), array('CHARACTER_MAXIMUM_LENGTH', 19)));
        break;
    default:
        error_reply('QUERY_SCHEMA', 'This server has no such schema rowset');
    }
    reply('QUERY_SCHEMA', 0, array(), dataset($cols, $rows));
} catch (PDOException $e) {
    error_reply('QUERY_SCHEMA', $e->getMessage());
}
