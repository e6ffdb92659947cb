-- metadata warehouse tables and views, read by frmmain ToolStripButton1_Click
create table t_project (fid int identity(1,1) not null primary key, fname nvarchar(255) not null default '', fdesc nvarchar(500) not null default '', fcompany nvarchar(255) not null default '', findustryid int not null default 1)
go
create table t_industry (fid int not null primary key, fname nvarchar(255) not null default '')
go
create table t_type (fid int identity(1,1) not null primary key, fitemid nvarchar(50) not null default '', fname nvarchar(255) not null default '', fdesc nvarchar(500) not null default '', fclassid int not null default 0)
go
create table t_system (fkey nvarchar(50) not null primary key, fvalue nvarchar(2000) not null default '', fdescription nvarchar(255) not null default '')
go
create table t_language (fid int identity(1,1) not null primary key, fcode int not null default 0, fname nvarchar(100) not null default '', fisdefault bit not null default 0)
go
create table t_connstr (fid int identity(1,1) not null primary key, fname nvarchar(255) not null default '', fdesc nvarchar(500) not null default '', fconnstr nvarchar(2000) not null default '', ftype nvarchar(50) not null default '1', fsource int null default 0, fprojid int not null default 0)
go
create table t_tables (fid int identity(1,1) not null primary key, fname nvarchar(255) not null default '', fdesc nvarchar(500) not null default '', forder int null, ftype nvarchar(50) not null default '', fperiod int not null default 1, fperiodtype nvarchar(50) not null default '', fdatetype int not null default 1, ftemptable bit not null default 0, fisolap bit not null default 0, fprojid int not null default 0, fclass int not null default 1, fscript nvarchar(max) null default '', fconnid int not null default 0)
go
create table t_fields (fid int identity(1,1) not null primary key, ftableid int not null default 0, fname nvarchar(255) not null default '', fdesc nvarchar(500) not null default '', falias nvarchar(255) not null default '', fdatatype nvarchar(50) not null default '', flength int not null default 0, fscale int not null default 0, fisidentity bit not null default 0, fseedvalue int not null default 0, fincrevalue int not null default 0, fisupdatedate bit not null default 0, fdimtype nvarchar(50) not null default '', fisbalance bit not null default 0, fissum bit not null default 0, fisytd bit not null default 0, fiscompare bit not null default 0, fdtimetype int not null default 0, fismaxmin bit not null default 0, fiscount int not null default 0)
go
create table l_tables (fid int identity(1,1) not null primary key, fname nvarchar(255) not null default '', fdesc nvarchar(500) not null default '', forder int null, ftype nvarchar(50) not null default '', fperiod int not null default 1, fperiodtype nvarchar(50) not null default '', fdatetype int not null default 1, ftemptable bit not null default 0, fisolap bit not null default 0, findustryid int not null default 1, fclass int not null default 1, fscript nvarchar(max) null default '')
go
create table l_fields (fid int identity(1,1) not null primary key, ftableid int not null default 0, fname nvarchar(255) not null default '', fdesc nvarchar(500) not null default '', falias nvarchar(255) not null default '', fdatatype nvarchar(50) not null default '', flength int not null default 0, fscale int not null default 0, fisidentity bit not null default 0, fseedvalue int not null default 0, fincrevalue int not null default 0, fisupdatedate bit not null default 0, fdimtype nvarchar(50) not null default '', fisbalance bit not null default 0, fissum bit not null default 0, fisytd bit not null default 0, fiscompare bit not null default 0, fdtimetype int not null default 0, fismaxmin bit not null default 0, fiscount int not null default 0, findustryid int not null default 1)
go
create table t_libclass (fid int identity(1,1) not null primary key, fname nvarchar(255) not null default '', fdesc nvarchar(500) not null default '', fclass int not null default 0, ftype int not null default 0, fparent int not null default 0, frelationid int not null default 0, findustryid int not null default 1, fisdefault bit not null default 0, fisleaf bit not null default 0)
go
create table t_variables (fid int identity(1,1) not null primary key, fname nvarchar(255) not null default '', fdesc nvarchar(500) not null default '', fdatatype nvarchar(50) not null default '', fvalue nvarchar(2000) not null default '', fprojid int not null default 0)
go
create table t_theme (fid int identity(1,1) not null primary key, fname nvarchar(255) not null default '', fdesc nvarchar(500) not null default '', ftype int not null default 1, fprojid int not null default 0, fisetl bit not null default 1, fautogen bit not null default 0, forder int null)
go
create table t_themeconnstr (fid int identity(1,1) not null primary key, fthemeid int not null default 0, fconnid int not null default 0)
go
create table t_themevars (fid int identity(1,1) not null primary key, fthemeid int not null default 0, fvarid int not null default 0)
go
create table t_task (fid int identity(1,1) not null primary key, fname nvarchar(255) not null default '', fdesc nvarchar(500) not null default '', ftype int not null default 1, fsqlsource int not null default 1, fsql nvarchar(max) not null default '', fsql1 nvarchar(max) not null default '', fscriptlanguage nvarchar(50) not null default '', fsourceconnid int not null default 0, fdestconnid int not null default 0, fdesttableid int not null default 0, forder int null, fthemeid int not null default 0, fisafterdataflow bit not null default 0, fisfrom int null, fisto int null)
go
create table t_taskvar (fid int identity(1,1) not null primary key, ftaskid int not null default 0, fvarid int not null default 0, forder int not null default 0, freadonly bit not null default 0)
go
create table t_olap (fid int identity(1,1) not null primary key, fname nvarchar(255) not null default '', fdesc nvarchar(500) not null default '', fserver nvarchar(255) not null default '', fversion nvarchar(50) not null default '', fprojid int not null default 0)
go
create table t_datasource (fid int identity(1,1) not null primary key, folapid int not null default 0, fconnid int not null default 0)
go
create table t_olapdsv (fid int identity(1,1) not null primary key, folapid int not null default 0, fdsvid int not null default 0)
go
create table t_datasourceview (fid int identity(1,1) not null primary key, fname nvarchar(255) not null default '', fdesc nvarchar(500) not null default '', fconnid int not null default 0)
go
create table t_dsvtable (fid int identity(1,1) not null primary key, fdsvid int not null default 0, ftableid int not null default 0)
go
create table t_dsvtablecalc (fid int identity(1,1) not null primary key, fdsvtableid int not null default 0, fname nvarchar(255) not null default '', fname_e nvarchar(255) not null default '', fformula nvarchar(max) not null default '', fdesc nvarchar(500) not null default '')
go
create table t_dsvtablerelation (fid int identity(1,1) not null primary key, fdsvid int not null default 0, fsourcetableid int not null default 0, fsourcefieldid int not null default 0, fsourcetype int not null default 1, fdesttableid int not null default 0, fdestfieldid int not null default 0, fdesttype int not null default 1)
go
create table t_dim (fid int identity(1,1) not null primary key, fname nvarchar(255) not null default '', fname_e nvarchar(255) not null default '', fdesc nvarchar(500) not null default '', fdimtype nvarchar(50) not null default 'Regular', fdsvid int not null default 0, ftableid int not null default 0, folapid int not null default 0)
go
create table t_dimattr (fid int identity(1,1) not null primary key, fdimid int not null default 0, ftableid int not null default 0, fname nvarchar(255) not null default '', fname_e nvarchar(255) not null default '', fdesc nvarchar(500) not null default '', fsourcetype int not null default 1, fkeyfieldid int not null default 0, fnamefieldid int not null default 0, fhiervisible bit not null default 1, fnonleafvisible bit not null default 0, forderby nvarchar(50) not null default 'Name', forderbyattr nvarchar(255) not null default '', fusage nvarchar(50) not null default 'Regular', ftype nvarchar(50) not null default 'Regular', ftypeid int not null default 180)
go
create table t_dimattrkey (fid int identity(1,1) not null primary key, fdimattrid int not null default 0, ffieldid int not null default 0, fsourcetype int not null default 1)
go
create table t_dimattrrollup (fid int identity(1,1) not null primary key, fdimattrid int not null default 0, ffieldid int not null default 0, fsourcetype int not null default 1, ftype int not null default 1)
go
create table t_dimhier (fid int identity(1,1) not null primary key, fdimid int not null default 0, fname nvarchar(255) not null default '', fname_e nvarchar(255) not null default '', fdesc nvarchar(500) not null default '')
go
create table t_dimhierlevel (fid int identity(1,1) not null primary key, fhierid int not null default 0, fname nvarchar(255) not null default '', fname_e nvarchar(255) not null default '', fdesc nvarchar(500) not null default '', fsourceattrid int not null default 0, forder int not null default 0)
go
create table t_cube (fid int identity(1,1) not null primary key, folapid int not null default 0, fname nvarchar(255) not null default '', fname_e nvarchar(255) not null default '', fdesc nvarchar(500) not null default '', fdsvid int not null default 0)
go
create table t_cubedim (fid int identity(1,1) not null primary key, fcubeid int not null default 0, fdimid int not null default 0)
go
create table t_cubemeasuregroup (fid int identity(1,1) not null primary key, fcubeid int not null default 0, fname nvarchar(255) not null default '', fname_e nvarchar(255) not null default '', fdesc nvarchar(500) not null default '', ftableid int not null default 0)
go
create table t_cubemeasure (fid int identity(1,1) not null primary key, fcubeid int not null default 0, fmgid int not null default 0, ftableid int not null default 0, ffieldid int not null default 0, fname nvarchar(255) not null default '', fname_e nvarchar(255) not null default '', fdesc nvarchar(500) not null default '', fisdefault bit not null default 0, fdatatype int not null default 1, faggfunction nvarchar(50) not null default 'sum')
go
create table t_cubemgreference (fid int identity(1,1) not null primary key, fmgid int not null default 0, fdimid int not null default 0, fdimattrid int not null default 0, finterdimid int not null default 0, finterdimattrid int not null default 0, ftype int not null default 1)
go
create table t_cubemgfactkey (fid int identity(1,1) not null primary key, fmgdimid int not null default 0, ftableid int not null default 0, ffieldid int not null default 0, fsourcetype int not null default 1)
go
create table t_cubecalcmember (fid int identity(1,1) not null primary key, fcubeid int not null default 0, fname nvarchar(255) not null default '', fname_e nvarchar(255) not null default '', fdesc nvarchar(500) not null default '', ftype int not null default 1, fformula nvarchar(max) not null default '', fisvisible bit not null default 1, fnonempty nvarchar(max) not null default '')
go
create table t_olaprole (fid int identity(1,1) not null primary key, fname nvarchar(255) not null default '', fdesc nvarchar(500) not null default '', fntuser nvarchar(max) not null default '', folapid int not null default 0, fadmin bit not null default 0)
go
create table t_dimperm (fid int identity(1,1) not null primary key, froleid int not null default 0, fcubeid int not null default 0, fdimid int not null default 0, fdimattrid int not null default 0, fallowedset nvarchar(max) not null default '', fdeniedset nvarchar(max) not null default '', fread bit not null default 0, fwrite bit not null default 0)
go
create table t_drill (fid int identity(1,1) not null primary key, fname nvarchar(255) not null default '', fdesc nvarchar(500) not null default '', fsql nvarchar(max) not null default '', ffield nvarchar(255) not null default '', forderby nvarchar(255) not null default '', fprojid int not null default 0, folapid int not null default 0, fcubeid int not null default 0)
go
create table t_user (userid int identity(1,1) not null primary key, username nvarchar(100) not null default '', userrealname nvarchar(100) not null default '', userpassword nvarchar(100) not null default '', userright nvarchar(2000) not null default '', userkey nvarchar(500) not null default '', fprojid int not null default 0)
go
create table t_branch (fid int identity(1,1) not null primary key, fbr nvarchar(50) not null default '', fname nvarchar(255) not null default '', fparent int not null default 0, acctname nvarchar(255) not null default '', databasename nvarchar(255) not null default '', sourceservername nvarchar(255) not null default '', sourceusername nvarchar(100) not null default '', sourceuserpass nvarchar(100) not null default '', period int not null default 1, fnumber nvarchar(50) not null default '', ffullname nvarchar(500) not null default '', ffullnumber nvarchar(255) not null default '', fprojid int not null default 0)
go
create table multidatabase (fid int identity(1,1) not null primary key, acctname nvarchar(255) not null default '', databasename nvarchar(255) null default '', sourceservername nvarchar(255) not null default '', sourceusername nvarchar(100) not null default '', sourceuserpass nvarchar(100) not null default '', dwname nvarchar(255) not null default '', destservername nvarchar(255) not null default '', destusername nvarchar(100) not null default '', destuserpass nvarchar(100) not null default '', iisserver nvarchar(255) not null default '', asserver nvarchar(255) not null default '', virdir nvarchar(255) not null default '', olapname nvarchar(255) not null default '', isgroup int not null default 0, period int not null default 1)
go
create table userinfo (cust_name nvarchar(255) not null default '', address nvarchar(500) not null default '', contact nvarchar(100) not null default '', tel nvarchar(100) not null default '', fax nvarchar(100) not null default '', email nvarchar(255) not null default '', productno nvarchar(255) not null default '', registcode nvarchar(4000) not null default '', fnote nvarchar(500) not null default '')
go
create table installinfo (path nvarchar(500) not null default '')
go
create table menu (fmenuid int not null primary key, fmenuname nvarchar(255) not null default '', fparentid int not null default 0, flevel int not null default 1, fposition int not null default 0, fright nvarchar(4000) not null default '', fprojid int not null default 0)
go
create table reportformat (idname nvarchar(100) not null primary key, font nvarchar(100) not null default '', fontname nvarchar(100) not null default '', fontsize nvarchar(50) not null default '', color1 int not null default 0, color2 int not null default 0, color3 int not null default 0)
go
create table reportproject (pro_id int identity(1,1) not null primary key, pro_name nvarchar(255) not null default '', rpt_title nvarchar(500) not null default '', rpt_bytime nvarchar(50) not null default 'bymonth', rpt_br nvarchar(255) not null default '', rpt_right nvarchar(4000) not null default '', fprojid int not null default 0)
go
create table reportitem (item_id int identity(1,1) not null primary key, item_name nvarchar(255) not null default '', node_key nvarchar(255) not null default '', rpt_cube nvarchar(255) not null default '', rpt_dimensions nvarchar(max) not null default '', rpt_measures nvarchar(max) not null default '', rpt_where nvarchar(max) not null default '', addtype nvarchar(50) not null default '', pro_id int not null default 0, itemlink nvarchar(500) not null default '', tabletype nvarchar(50) not null default '', rpt_dimensions2 nvarchar(max) not null default '', item_output int not null default 0, meacfilter nvarchar(max) not null default '', topline nvarchar(50) not null default '', toplineoutputtype nvarchar(50) not null default '', issql int not null default 0, ismdx int not null default 0, folapid int not null default 0)
go
create table reportlg (fid int identity(1,1) not null primary key, lgtitle nvarchar(255) not null default '', rowcontent nvarchar(max) not null default '', objectcontent nvarchar(max) not null default '', ischart int not null default 0, pro_id int not null default 0, lgkey nvarchar(255) not null default '', rownumber int not null default 0)
go
create table reportsql (fid int identity(1,1) not null primary key, sqltitle nvarchar(255) not null default '', sqlstr nvarchar(max) not null default '', connstr nvarchar(2000) not null default '', addtype nvarchar(50) not null default '', sqlkey nvarchar(255) not null default '', pro_id int not null default 0)
go
create table reportmdx (fid int identity(1,1) not null primary key, mdxtitle nvarchar(255) not null default '', mdxserver nvarchar(255) not null default '', mdxprovider nvarchar(100) not null default '', mdxkey nvarchar(255) not null default '', pro_id int not null default 0, mdxtxt nvarchar(max) not null default '', mdxolap nvarchar(255) not null default '')
go
create table t_par (fname nvarchar(100) not null default '', fvalue nvarchar(2000) not null default '')
go
create table t_inv_age (fid int not null primary key, start int not null default 0, [end] int not null default 0, step int not null default 0, fname nvarchar(100) not null default '')
go
create table acct_period (fid int not null default 0, acctname nvarchar(255) not null default '', databasename nvarchar(255) not null default '', fstartdate datetime null, fenddate datetime null)
go
create table t_kpistd (fid int identity(1,1) not null primary key, fnumber nvarchar(50) not null default '', fname nvarchar(255) not null default '', fdescription nvarchar(1000) not null default '', fformular nvarchar(max) not null default '', fcalperiod nvarchar(10) not null default 'M', fpercent float not null default 0, fpower float not null default 0, fsindexformular nvarchar(max) not null default '', fdrillasp nvarchar(500) not null default '', fstdvalue1 float not null default 0, fstdvalue2 float not null default 0, fmoreorless int not null default 1, findstdvalue1 float null, findstdvalue2 float null, findstdvalue3 float null, findstdvalue4 float null, findstdvalue5 float null)
go
create table t_kpivalue (fid int identity(1,1) not null primary key, fkpiid int not null default 0, fbr nvarchar(50) not null default '', fdate datetime null, fvalue float not null default 0, fstdvalue1 float not null default 0, fstdvalue2 float not null default 0, findstdvalue1 float null, findstdvalue2 float null, findstdvalue3 float null, findstdvalue4 float null, findstdvalue5 float null, fpower float not null default 0, flight nvarchar(50) not null default '', fsindex float not null default 0, fkpi float not null default 0, fjudge nvarchar(255) not null default '')
go
create table t_uniquekpi (KPIName nvarchar(255) not null primary key, isSQL nvarchar(10) not null default '', Conn nvarchar(2000) not null default '', SQLContent nvarchar(max) not null default '')
go
create table t_dimtable (fid int not null primary key, fparentid int not null default 0, fitemclassid int null, ftablename nvarchar(255) not null default '', FDescription nvarchar(500) not null default '', fitemid_desc nvarchar(255) not null default '', fnumber_desc nvarchar(255) not null default '', fname_desc nvarchar(255) not null default '')
go
create table t_drillright (fitemclassid int not null default 0, fitemid int not null default 0, fright nvarchar(4000) not null default '')
go
create table t_customerize (fprg nvarchar(500) null, fprg1 nvarchar(500) null, fspdate datetime null)
go
create table t_budgetdimension (fbr nvarchar(50) not null default '', faccountid nvarchar(50) not null default '', fnumber nvarchar(255) not null default '', fparentid nvarchar(50) not null default '', fname nvarchar(255) not null default '', ffullname nvarchar(500) not null default '', fdetail int not null default 0, flevel int not null default 1, ftype nvarchar(50) not null default '', fformula nvarchar(2000) not null default '', fisclass int not null default 0, frollup nvarchar(10) not null default '+')
go
create table t_Accountbudget (fbr nvarchar(50) not null default '', faccountid nvarchar(50) not null default '', fnumber nvarchar(255) not null default '', fparentid nvarchar(50) not null default '', fname nvarchar(255) not null default '', ffullname nvarchar(500) not null default '', fdetail int not null default 0, flevel int not null default 1, ftype nvarchar(50) not null default '', fformula nvarchar(2000) not null default '', fisclass int not null default 0, frollup nvarchar(10) not null default '+')
go
create table t_Accountbudget1 (fbr nvarchar(50) not null default '', faccountid nvarchar(50) not null default '', fnumber nvarchar(255) not null default '', fparentid nvarchar(50) not null default '', fname nvarchar(255) not null default '', ffullname nvarchar(500) not null default '', fdetail int not null default 0, flevel int not null default 1, ftype nvarchar(50) not null default '', fformula nvarchar(2000) not null default '', fisclass int not null default 0, frollup nvarchar(10) not null default '+')
go
create table t_Accountbudget2 (fbr nvarchar(50) not null default '', faccountid nvarchar(50) not null default '', fnumber nvarchar(255) not null default '', fparentid nvarchar(50) not null default '', fname nvarchar(255) not null default '', ffullname nvarchar(500) not null default '', fdetail int not null default 0, flevel int not null default 1, ftype nvarchar(50) not null default '', fformula nvarchar(2000) not null default '', fisclass int not null default 0, frollup nvarchar(10) not null default '+', folditemid nvarchar(50) not null default '', fgroupid nvarchar(50) not null default '')
go
create table t_department (fitemid int not null default 0, fnumber nvarchar(255) not null default '', fname nvarchar(255) not null default '', ffullname nvarchar(500) not null default '', fparentid int not null default 0, fdetail int not null default 0, flevel int not null default 1, fend int not null default 0, fgrade int not null default 1)
go
create table t_itemdetailv (fdetailid int not null default 0, fdeptid int not null default 0, fitemid int not null default 0, fsuppid int not null default 0, fcustid int not null default 0, fstockid int not null default 0, fempid int not null default 0, fother1id int not null default 0, fother2id int not null default 0, fother3id int not null default 0, fother4id int not null default 0, fother5id int not null default 0)
go
create table budget (fid int identity(1,1) not null primary key, category_id nvarchar(50) not null default '', facctcls nvarchar(10) not null default '', fdimcls nvarchar(10) not null default '', fdate datetime null, faccountid nvarchar(50) not null default '', fdeptid nvarchar(50) not null default '', fbudgetamount money not null default 0, faccountid1 nvarchar(50) not null default '')
go
create table plbalance (fbr nvarchar(50) not null default '', fdate datetime null, faccountid nvarchar(50) not null default '', fdetailid int not null default 0, fitem_id nvarchar(50) not null default '', fsup_id nvarchar(50) not null default '', fcus_id nvarchar(50) not null default '', fperson_id nvarchar(50) not null default '', fdept_id nvarchar(50) not null default '', frealvalue money not null default 0, category_id nvarchar(50) not null default '', fcurrencyid nvarchar(50) not null default '')
go
create view v_fieldcalc as select fid, fname, fdesc, 1 as ftype, ftableid, 0 as fdsvid from t_fields union all select a.fid, a.fname, a.fdesc, 2 as ftype, b.ftableid, b.fdsvid from t_dsvtablecalc a join t_dsvtable b on a.fdsvtableid=b.fid
go
