create table sys_Counter (MaCongTo text primary key, DoiTuong text, KyHieuThang text, KyHieuNam text,
    ResetThang boolean not null default 0, ResetNam boolean not null default 0);
create table sys_FormatGrid (GridName text, ColName text, Width integer, primary key (GridName, ColName));
create table sys_Language (FormName text, ControlName text, Lang text, Caption text, primary key (FormName, ControlName, Lang));
create table sys_Permission (UserName text, FormName text, ControlName text, Allow boolean, primary key (UserName, FormName, ControlName));
