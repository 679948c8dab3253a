create table tbl_dateien (
    id integer primary key,
    pfad text collate nocase,
    datei text collate nocase,
    groesse integer,
    datum text
);
