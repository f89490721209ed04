CREATE TABLE MTPYStatementItems (
    idStatement INT NOT NULL DEFAULT 0,
    idOutcome BIGINT NOT NULL DEFAULT 0
);
