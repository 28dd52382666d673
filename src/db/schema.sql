-- Tables of the TA-Punto client component (PostgreSQL).

CREATE TABLE IF NOT EXISTS concentrador (
    conid       smallint PRIMARY KEY,
    connombre   varchar(40) NOT NULL
);

-- Card types: a card number belongs to the type with the longest prefix that it starts with.
CREATE TABLE IF NOT EXISTS tarjeta (
    tarid       smallint PRIMARY KEY,
    conid       smallint NOT NULL REFERENCES concentrador,
    tarnombre   varchar(20) NOT NULL,
    tarprefijo  varchar(19) NOT NULL
);

-- Card parameters per store (ParTarId 22 to 43: allowed operations and required data).
CREATE TABLE IF NOT EXISTS tarjeta_parametro (
    empresa     varchar(6) NOT NULL,
    deposito    varchar(6) NOT NULL,
    tarid       smallint NOT NULL REFERENCES tarjeta,
    partarid    smallint NOT NULL,
    partarvalor boolean NOT NULL,
    PRIMARY KEY (empresa, deposito, tarid, partarid)
);

-- Each register's terminal: its type (9 reads through the PIN pad) and PIN pad.
CREATE TABLE IF NOT EXISTS caja_terminal (
    empresa      varchar(6) NOT NULL,
    deposito     varchar(6) NOT NULL,
    caja         varchar(3) NOT NULL,
    tipoterminal smallint NOT NULL DEFAULT 1,
    pppuerto     integer NOT NULL DEFAULT 0,
    ppmodelo     integer NOT NULL DEFAULT 0,
    PRIMARY KEY (empresa, deposito, caja)
);

-- Card reads kept per register until processed.
CREATE TABLE IF NOT EXISTS caja_lectura (
    id          serial PRIMARY KEY,
    empresa     varchar(6) NOT NULL,
    caja        varchar(3) NOT NULL,
    banda       text NOT NULL,
    fecha       timestamp NOT NULL DEFAULT now()
);

-- The journal: every reply that carries a transaction or an offline number. The card number is
-- kept masked; tracks and CVV are never kept.
CREATE TABLE IF NOT EXISTS transaccion (
    id             serial PRIMARY KEY,
    empresa        varchar(6) NOT NULL,
    deposito       varchar(6) NOT NULL,
    caja           varchar(3) NOT NULL,
    fecha          timestamp NOT NULL,
    hora           varchar(8) NOT NULL,
    operacion      char(1) NOT NULL,
    modo           char(1) NOT NULL,
    moneda         smallint NOT NULL,
    monto          numeric(14,2) NOT NULL,
    puntos         numeric(14,2) NOT NULL,
    idconcentrador smallint NOT NULL,
    idtarjeta      smallint NOT NULL,
    tarjeta        varchar(20) NOT NULL,
    nrotarjeta     varchar(20) NOT NULL,
    titular        varchar(40) NOT NULL,
    autorizacion   varchar(6) NOT NULL,
    transaccion    integer NOT NULL,
    idtarjetaoff   integer NOT NULL,
    ticket         integer NOT NULL,
    lote           integer NOT NULL,
    rrn            varchar(12) NOT NULL,
    nrodocumento   varchar(9) NOT NULL DEFAULT '',
    confirmada     boolean NOT NULL DEFAULT false,
    cerrada        boolean NOT NULL DEFAULT false
);

-- One record per close, concentrator and currency.
CREATE TABLE IF NOT EXISTS cierre (
    id             serial PRIMARY KEY,
    empresa        varchar(6) NOT NULL,
    deposito       varchar(6) NOT NULL,
    caja           varchar(3) NOT NULL,
    idconcentrador smallint NOT NULL,
    moneda         smallint NOT NULL,
    lote           integer NOT NULL,
    fecha          timestamp NOT NULL DEFAULT now(),
    totcompra      integer NOT NULL,
    montcompra     numeric(14,2) NOT NULL,
    totdevolucion  integer NOT NULL,
    montdevolucion numeric(14,2) NOT NULL,
    totanulacion   integer NOT NULL,
    montanulacion  numeric(14,2) NOT NULL,
    respuesta      varchar(100) NOT NULL
);
