' Stand-in for the SQL Server 2000 DTS object model (namespace DTS); filled in by its issue.
