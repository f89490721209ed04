ALTER TABLE tblOrganization ADD AggregateAmount MONEY NOT NULL DEFAULT 0;
