<?php
// SqlWeb server stand-in (see common.php): the next maxrows rows of the last result.
require 'common.php';

if (!isset($_SESSION['cols'])) {
    error_reply('MORE_ROWS', 'No result holds more rows');
}
next_rows('MORE_ROWS', isset($_SESSION['rows']) ? $_SESSION['rows'] : array(), (int)$_POST['maxrows']);
