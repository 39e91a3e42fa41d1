<?php
// SqlWeb server stand-in (see common.php): connect, disconnect and isconnected.
require 'common.php';

switch (isset($_POST['cmd']) ? $_POST['cmd'] : '') {
case 'connect':
    $db = $_POST['db'];
    if (!is_file($db)) {
        error_reply('CONNECT', 'The database does not exist: ' . $db);
    }
    $_SESSION = array('db' => $db);
    $version = db('CONNECT')->getAttribute(PDO::ATTR_SERVER_VERSION);
    reply('CONNECT', 0, array('ver' => '1.0', 'database' => $db, 'user' => $_POST['user'], 'defdatabase' => $db, 'server' => 'SQLite ' . $version));
case 'disconnect':
    session_destroy();
    reply('DISCONNECT', 0);
case 'isconnected':
    reply('ISCONNECTED', empty($_SESSION['db']) ? 1 : 0);
default:
    reply('INVALID_CMD', 1);
}
