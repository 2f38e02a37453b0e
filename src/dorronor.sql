-- Branch database "dorronor": what the main window reads.
create table clientes (
    curp text primary key,
    nombre text not null
);

create view vw_clientes_principal as
    select curp as "ID", nombre as "NOMBRE" from clientes;

-- Contracts of the client; sucursal is the branch that owns the number.
create table contrato_cliente (
    contrato integer not null,
    sucursal text not null,
    curp text references clientes,
    nombre text,
    prestamo numeric(18,2),
    vencimiento date,
    fecha date default current_date,
    anterior integer default 0,
    usuario text
);

-- History of moves on contracts (REFRENDO), and of redemptions (DESEMPEÑO).
create table chistorico_cliente (
    contrato integer not null,
    nombre text,
    prestamo numeric(18,2),
    vencimiento date,
    siguiente integer,
    fecha_mov date default current_date,
    mov_user text,
    n_estatus text
);

create table chistorico_cliente_liq (like chistorico_cliente including defaults);

-- Items on sale and sold, with their sale price (new prices come from the intranet).
create table h_prendas_nv (
    numero text,
    familia text,
    descripcion text,
    n_estatus text,
    fecha_mov date default current_date,
    usuario text,
    precio numeric(18,2)
);

-- Copies the contract of another branch under a new number of this database and returns
-- that number, or 0 when the branch has no such contract.
create function realiza_traspaso(text, integer) returns integer language plpgsql as $$
declare
    nuevo integer;
begin
    select coalesce(max(contrato), 0) + 1 into nuevo from contrato_cliente;
    insert into contrato_cliente (contrato, sucursal, curp, nombre, prestamo, vencimiento, fecha, anterior, usuario)
        select nuevo, sucursal, curp, nombre, prestamo, vencimiento, fecha, anterior, usuario
        from contrato_cliente where sucursal = $1 and contrato = $2;
    if not found then
        return 0;
    end if;
    return nuevo;
end
$$;
