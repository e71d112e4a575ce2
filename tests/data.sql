delete from branches; delete from icitems; delete from ictran; delete from icloca; delete from icstocktypes;
delete from glaccts; delete from glmast; delete from wmstran;
insert into branches values (1, 'Main'), (2, 'North');
insert into icloca values (1, 1, 'Bay A', 0), (1, 2, 'Bay B', 0), (2, 3, 'North Bay', 0), (1, 4, 'Old Bay', 1);
insert into icstocktypes values (1, 'Good'), (2, 'Damaged');
insert into icitems values ('A000', 'Unused', 0), ('A100', 'Bolts', 0), ('B200', 'Wire', 0), ('C300', 'Pipe', 0), ('Z900', 'Gone', 1);
insert into glaccts values (1, 'S01', 'Acme'), (1, 'C01', 'Builders');
insert into glmast values (1, 'REC', 'R1', current_date - 30, 'PO-1', 'S01', null), (1, 'ISS', 'I1', current_date - 20, 'SO-1', 'C01', null),
    (1, 'WMSREL', 'L1', current_date - 5, 'RL-1', 'C01', 'I1');
insert into wmstran values
    (1, 1, 1, 'REC', 'R1', current_date - 30, 'A100', 10, 0, 0, 1, 1, 0),
    (1, 1, 1, 'ISS', 'I1', current_date - 20, 'A100', -4, 8, 0, -1, 1, 0),
    (1, 2, 1, 'REC', 'R2', current_date - 10, 'A100', 5, 0, 0, 1, 1, 0),
    (1, 1, 1, 'WMSREL', 'L1', current_date - 5, 'A100', 0, 0, 3, 0, 0, 0),
    (1, 1, 1, 'REC', 'R3', current_date - 9, 'A100', 50, 0, 0, 1, 1, 1),
    (1, 1, 2, 'REC', 'R4', current_date - 8, 'A100', 60, 0, 0, 1, 1, 0),
    (2, 3, 1, 'REC', 'R5', current_date - 7, 'A100', 70, 0, 0, 1, 1, 0),
    (1, 1, 1, 'REC', 'R6', current_date + 5, 'A100', 80, 0, 0, 1, 1, 0),
    (1, 1, 1, 'REC', 'R7', current_date - 3, 'B200', 20, 0, 0, 1, 1, 0),
    (2, 3, 1, 'REC', 'R8', current_date - 3, 'C300', 7, 0, 0, 1, 1, 0);
insert into ictran select brancode, itemcode, stcktran, iscancel from wmstran where itemcode <> 'A100';
insert into ictran values (1, 'A100', 1, 0);
drop table if exists wmstran2025, icitems2025, icloca2025, glmast2025, glaccts2025;
create table wmstran2025 as select * from wmstran; create table icitems2025 as select * from icitems;
create table icloca2025 as select * from icloca; create table glmast2025 as select * from glmast;
create table glaccts2025 as select * from glaccts;
update wmstran2025 set releaseqty = 2 where vochtype = 'WMSREL';
