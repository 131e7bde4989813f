-- The E_science database: the tables and procedures that the pages use, with seed rows.
create table cities (cityno int primary key, cityname nvarchar(30));
create table teacher (tno int primary key, fname nvarchar(20), lname nvarchar(20), email varchar(254),
    gender nvarchar(10), cityno int references cities (cityno));
create table student (stno int primary key, stname nvarchar(30), password varchar(20));
GO
create procedure up_teachermail @tno int, @mail varchar(254) as
update teacher set email = @mail where tno = @tno;
GO
create procedure check_pass_std @user int as
select password from student where stno = @user;
GO
create procedure updatepass_std @user int, @pass1 varchar(20) as
update student set password = @pass1 where stno = @user;
GO
insert into cities values (1, 'Riyadh'), (2, 'Jeddah');
insert into teacher values (1, 'Ahmad', 'Saleh', 'ahmad@school.sa', 'male', 1),
    (2, 'Mona', 'Hasan', 'mona@school.sa', 'female', 2), (3, 'Omar', 'Khalid', 'omar@school.sa', 'male', 1);
insert into student values (1, 'Sara', 'sara1'), (2, 'Ali', 'ali2');
GO
