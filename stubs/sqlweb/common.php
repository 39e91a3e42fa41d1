<?php
// Stand-in for the SqlWeb server pages, which can't be had here: PHP pages (connect, sql,
// queryschema, morerows) that run the SQL for real on the SQLite file the connect request names,
// through PDO, and answer in the XML that the SqlWeb client (003_SqlWeb's Connection.cs) parses,
// with the PHPSESSID session cookie it expects. This file holds what the pages share.

session_start();
header('Content-Type: text/xml; charset=utf-8');

function attr($s)
{
    return htmlspecialchars((string)$s, ENT_QUOTES | ENT_XML1, 'UTF-8');
}

// Writes the reply and ends the request.
function reply($type, $result, $attrs = array(), $inner = '')
{
    $a = '';
    foreach ($attrs as $k => $v) {
        $a .= ' ' . $k . '="' . attr($v) . '"';
    }
    echo '<?xml version="1.0" encoding="utf-8"?>', "\n", '<REPLY type="', $type, '" result="', $result, '"', $a, '>', $inner, '</REPLY>';
    exit;
}

function error_reply($type, $message)
{
    reply($type, 1, array(), '<ERRORS><ERROR num="1" state="HY000" source="sqlite">' . attr($message) . '</ERROR></ERRORS>');
}

// The database of this session's connect request.
function db($type)
{
    if (empty($_SESSION['db'])) {
        error_reply($type, 'Not connected');
    }
    $pdo = new PDO('sqlite:' . $_SESSION['db']);
    $pdo->setAttribute(PDO::ATTR_ERRMODE, PDO::ERRMODE_EXCEPTION);
    return $pdo;
}

// The ADO type code of a column: from its declared SQLite type, else from a value of it.
function ado_type($decl, $sample)
{
    $d = strtoupper((string)$decl);
    if ($d === '') {
        return is_int($sample) ? 20 : (is_float($sample) ? 5 : 202);
    }
    if (strpos($d, 'INT') !== false) return 20;          // I8
    if (strpos($d, 'BOOL') !== false) return 11;         // Boolean
    if (strpos($d, 'BLOB') !== false) return 205;        // LongVarBinary
    if (preg_match('/REAL|FLOA|DOUB/', $d)) return 5;    // R8
    return 202;                                          // VarWChar
}

// A DATASET: $cols holds [name, type code] pairs, $rows lists of values. A null cell is an
// element with the n attribute; every other value is CDATA text.
function dataset($cols, $rows)
{
    $x = '<DATASET><SCHEMA>';
    foreach ($cols as $c) {
        $x .= '<C name="' . attr($c[0]) . '" type="' . $c[1] . '"/>';
    }
    $x .= '</SCHEMA><DATA>';
    foreach ($rows as $r) {
        $x .= '<R>';
        foreach (array_values($r) as $i => $v) {
            if ($v === null) {
                $x .= '<C n="1"></C>';
                continue;
            }
            if ($cols[$i][1] == 11) {
                $v = $v ? '1' : '0';
            } elseif ($cols[$i][1] == 205) {
                $v = base64_encode($v);
            }
            $x .= '<C><![CDATA[' . str_replace(']]>', ']]]]><![CDATA[>', (string)$v) . ']]></C>';
        }
        $x .= '</R>';
    }
    return $x . '</DATA></DATASET>';
}

// Hands out the next $max rows kept for this session, with MORE_ROWS while some remain.
function next_rows($type, $rows, $max)
{
    $_SESSION['rows'] = array_slice($rows, $max);
    $more = count($_SESSION['rows']) > 0 ? '<MORE_ROWS/>' : '';
    reply($type, 0, array(), dataset($_SESSION['cols'], array_slice($rows, 0, $max)) . $more);
}
