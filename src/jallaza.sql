-- The master database: each row of ame_sys_com names, in var_id, a database that the program works
-- on. A restore points the row of the restored database at the new one.
CREATE DATABASE IF NOT EXISTS jallaza;
CREATE TABLE IF NOT EXISTS jallaza.ame_sys_com (
    var_id VARCHAR(64) NOT NULL,
    dat_modify DATETIME NULL
);
