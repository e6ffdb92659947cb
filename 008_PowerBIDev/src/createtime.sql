-- time table d_time, made by exec create_time '<start date>' from frmmain menu时间表_click
if exists(select * from sysobjects where name='create_time' and type='P') drop procedure create_time
go
create procedure create_time @startdate datetime
as
begin
declare @d datetime
declare @enddate datetime
if exists(select * from sysobjects where name='d_time' and type='U') drop table d_time
create table d_time (fid int identity(1,1) not null primary key, the_date datetime not null, acct_date datetime not null, the_year int not null, the_halfyear int not null, the_quarter int not null, the_month int not null, the_week int not null, the_day int not null)
set @d=@startdate
set @enddate=dateadd(year,20,@startdate)
while @d<@enddate
begin
insert into d_time(the_date,acct_date,the_year,the_halfyear,the_quarter,the_month,the_week,the_day) values(@d,@d,year(@d),(month(@d)+5)/6,datepart(quarter,@d),month(@d),datepart(week,@d),day(@d))
set @d=dateadd(day,1,@d)
end
end
go
