-- Stand-in for the program's SQL Server database, on PostgreSQL: the tables the code reads and
-- writes, one function for each stored procedure it calls (named like the procedure, parameters
-- named like the procedure's without the @), and a few rows of sample data. Files are stored as
-- DocMgmt stores them: with one byte more at the end, which it leaves out when it reads them.

create table partner (
    nrpar00 int primary key,
    bkpar00 varchar(35) not null,       -- short name
    txadz012 varchar(35),               -- address line
    gebdat date,
    betreuer varchar(35)
);

create table partner_vv (
    vvnr varchar(20) primary key,
    nrpar00 int not null references partner,
    bezeichnung varchar(50)
);

create table dokumenttyp (
    dokumenttypnr int primary key,
    bezeichnung varchar(50) not null
);

-- A cold document has its id in the COLD archive; an office document has its file in doks.
create table dokument (
    dokumentid varchar(22) primary key,
    nrpar00 int not null references partner,
    dokumenttypnr int not null references dokumenttyp,
    bezeichnung varchar(255),
    erstellungsdatum timestamp not null,
    colddokumentid varchar(50),
    ersteller int,
    gesperrt_durch int
);

create table doks (
    dokumentid varchar(22) primary key,
    dokument bytea
);

create table profillayout (
    profilnr int primary key,
    layout bytea,
    layout_t bytea,
    layout_m bytea,
    layout_v bytea
);

create table suchprofillayout (
    suchprofilnr int primary key,
    layout bytea,
    layout_t bytea,
    layout_m bytea,
    layout_v bytea
);

create table office_2010_params (
    nreintrag int primary key,
    bezeichnung varchar(50),
    datei bytea
);

-- Column settings of the grids, in the order of clsSpalten's fields.
create table spalten (
    eintragnr int primary key,
    tabelle varchar(50),
    tabellenspalte varchar(50),
    spalte varchar(50),
    readonly boolean,
    alshacken boolean,
    breite int,
    reihenfolge int,
    tiptext varchar(255),
    aktiv boolean not null default true,
    erstellt_am timestamp,
    mutiert_am timestamp,
    mutierer int,
    mandantnr int
);

create table journal_dokzugriffe (
    id serial primary key,
    dokumentid varchar(22),
    mitarbeiternr int,
    zugriffsart varchar(25),
    host int,
    partnernr varchar(10),
    partnerkbez varchar(35),
    dokumenttyp varchar(128),
    zugriff_am timestamp not null default now()
);

-- The documents of the ';'-separated lists of partners and document types; an empty list
-- does not restrict.
create function sp_dokmd(bps text, doktypes text)
returns table (dokumentid varchar, partnernr int, partnername varchar, dokumenttypnr int,
               dokumenttyp varchar, erstellungsdatum timestamp, cold boolean)
language sql as $$
    select d.dokumentid, d.nrpar00, p.bkpar00, d.dokumenttypnr, t.bezeichnung, d.erstellungsdatum,
           d.colddokumentid is not null
    from dokument d join partner p on p.nrpar00 = d.nrpar00
         join dokumenttyp t on t.dokumenttypnr = d.dokumenttypnr
    where (trim($1) = '' or d.nrpar00::text = any (string_to_array(replace($1, ' ', ''), ';')))
      and (trim($2) = '' or d.dokumenttypnr::text = any (string_to_array(replace($2, ' ', ''), ';')))
    order by d.nrpar00, d.erstellungsdatum
$$;

-- The documents of one partner whose valuta year lies between jvon and jbis (0 = open).
create function sp_selbstanzeigen(bpnr int, jvon int, jbis int)
returns table (dokumentid varchar, partnernr_inhaber int, dokumenttypnr int,
               partnername_inhaber varchar, valutadatum timestamp)
language sql as $$
    select d.dokumentid, d.nrpar00, d.dokumenttypnr, p.bkpar00, d.erstellungsdatum
    from dokument d join partner p on p.nrpar00 = d.nrpar00
    where d.nrpar00 = $1
      and ($2 = 0 or extract(year from d.erstellungsdatum) >= $2)
      and ($3 = 0 or extract(year from d.erstellungsdatum) <= $3)
    order by d.erstellungsdatum
$$;

create function sp_check_dokument(dokumentid text, out office int, out cold int)
language sql as $$
    select (exists (select 1 from dokument d where d.dokumentid = $1 and d.colddokumentid is null))::int,
           (exists (select 1 from dokument d where d.dokumentid = $1 and d.colddokumentid is not null))::int
$$;

create function sp_get_colddokumentid(dokumentid text, fnkt int, out colddokumentid text, out coldpartnernr text)
language sql as $$
    select d.colddokumentid, d.nrpar00::text from dokument d where d.dokumentid = $1
$$;

-- Writes one access to a document into the journal and returns its number.
create function sp_journal_dokzugriffe(dokumentid text, mitarbeiternr int, zugriffsart text, host int,
                                       partnernr text, partnerkbez text, dokumenttyp text)
returns int
language sql as $$
    insert into journal_dokzugriffe (dokumentid, mitarbeiternr, zugriffsart, host, partnernr, partnerkbez, dokumenttyp)
    values ($1, $2, $3, $4, $5, $6, $7)
    returning id
$$;

-- The documents of an employee: fnkt 1 those he has locked, otherwise those he created.
create function sp_check_dok(mitarbeiternr int, fnkt int)
returns setof dokument
language sql as $$
    select * from dokument d
    where case when $2 = 1 then d.gesperrt_durch = $1 else d.ersteller = $1 end
    order by d.dokumentid
$$;

-- Partner search: fnkt 1 by exact number, 4 the partners of table that share their short name
-- with another one (matching query where it is given), otherwise by number or part of the short
-- name; at most anz rows (0 = all).
create function sp_partner_search(query text, "table" text, anz text, fnkt text)
returns table (nrpar00 int, bkpar00 varchar, txadz012 varchar)
language plpgsql as $$
begin
    if fnkt = '4' then
        return query execute format(
            'select p.nrpar00, p.bkpar00, p.txadz012 from %I p
             where (select count(*) from %I q where q.bkpar00 = p.bkpar00) > 1
               and ($1 = '''' or p.bkpar00 ilike ''%%'' || $1 || ''%%'')
             order by p.bkpar00, p.nrpar00', regexp_replace("table", '^dbo\.', ''), regexp_replace("table", '^dbo\.', ''))
            using query;
    else
        return query
            select p.nrpar00, p.bkpar00, p.txadz012 from partner p
            where p.nrpar00::text = query
               or (fnkt <> '1' and query <> '' and p.bkpar00 ilike '%' || query || '%')
            order by p.nrpar00
            limit nullif(anz::int, 0);
    end if;
end
$$;

create function sp_partner_detail(nrpar00 int)
returns setof partner
language sql as $$
    select * from partner p where p.nrpar00 = $1
$$;

create function sp_partner_vv(nrpar00 int)
returns setof partner_vv
language sql as $$
    select * from partner_vv v where v.nrpar00 = $1 order by v.vvnr
$$;

create function sp_partner_gebdat(nrpar00 int, out gebdat text)
language sql as $$
    select to_char(p.gebdat, 'DD.MM.YYYY') from partner p where p.nrpar00 = $1
$$;

create function sp_partner_betreuer(nrpar00 int, out betreuer text)
language sql as $$
    select p.betreuer from partner p where p.nrpar00 = $1
$$;

insert into partner values
    (4711, 'Muster AG', 'Bahnhofstrasse 1, Zuerich', '1970-03-01', 'Meier Hans'),
    (4712, 'Beispiel GmbH', 'Marktgasse 5, Bern', '1985-11-20', 'Keller Anna'),
    (4713, 'Dritte AG', 'Seeweg 9, Luzern', null, 'Meier Hans'),
    (4714, 'Muster AG', 'Industriestrasse 3, Basel', '1962-07-15', null);

insert into partner_vv values
    ('VV-100', 4711, 'Verwaltungsauftrag Muster AG'),
    ('VV-101', 4711, 'Beratungsmandat Muster AG');

insert into dokumenttyp values (100, 'Kontoauszug'), (200, 'Depotauszug'), (300, 'Brief');

insert into dokument values
    ('COLD000000000000000001', 4711, 100, 'Kontoauszug 2003', '2003-12-31', 'C2003-0001', 1, null),
    ('COLD000000000000000002', 4711, 200, 'Depotauszug 2005', '2005-12-31', 'C2005-0002', 1, null),
    ('COLD000000000000000003', 4711, 100, 'Kontoauszug 2008', '2008-12-31', 'C2008-0003', 2, 2),
    ('COLD000000000000000004', 4711, 100, 'Kontoauszug 2012', '2012-12-31', 'C2012-0004', 2, null),
    ('COLD000000000000000005', 4712, 200, 'Depotauszug 2006', '2006-06-30', 'C2006-0005', 1, null),
    ('OFFI000000000000000001', 4711, 300, 'Brief an Muster AG', '2007-03-15', null, 1, 1),
    ('OFFI000000000000000002', 4712, 300, 'Brief an Beispiel GmbH', '2009-09-01', null, 2, null);

insert into doks values
    ('OFFI000000000000000001', convert_to('{\rtf1 Brief an Muster AG}', 'UTF8') || '\x00'::bytea),
    ('EDKIMP0000000000000002', convert_to('{\rtf1 Brief an Beispiel GmbH}', 'UTF8') || '\x00'::bytea);

insert into profillayout (profilnr, layout, layout_t) values
    (1, convert_to('Layout 1', 'UTF8') || '\x00'::bytea, convert_to('Layout 1 T', 'UTF8') || '\x00'::bytea);

insert into suchprofillayout (suchprofilnr, layout, layout_m) values
    (1, convert_to('Suchlayout 1', 'UTF8') || '\x00'::bytea, convert_to('Suchlayout 1 MS', 'UTF8') || '\x00'::bytea);

insert into office_2010_params values
    (1, 'Office 2010', convert_to('<?xml version="1.0"?><office version="2010"/>', 'UTF8') || '\x00'::bytea);

insert into spalten (eintragnr, tabelle, tabellenspalte, spalte, readonly, alshacken, breite, reihenfolge, tiptext) values
    (1, 'dokument', 'dokumentid', 'Dokument-ID', true, false, 120, 1, 'Nummer des Dokuments'),
    (2, 'dokument', 'bezeichnung', 'Bezeichnung', false, false, 200, 2, 'Bezeichnung des Dokuments'),
    (3, 'dokument', 'vertraulich', 'Vertraulich', false, true, 40, 3, 'Vertrauliches Dokument');
