' Stand-in for the report viewer (Microsoft.Reporting.WinForms); filled in by its issue.
