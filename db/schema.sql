-- Tables the cross-match entry form reads and writes.

CREATE TABLE departments (
    dpc_code text PRIMARY KEY,
    dpc_desc text NOT NULL
);

CREATE TABLE doctors (
    doc_code text PRIMARY KEY,
    doc_name text NOT NULL,
    dpc_code text REFERENCES departments,
    is_pathologist boolean NOT NULL DEFAULT false
);

CREATE TABLE patients (
    pat_id text PRIMARY KEY,
    pat_name text NOT NULL,
    date_of_birth date,
    gender text,
    blood_group text
);

CREATE TABLE admissions (
    ip_no text PRIMARY KEY,
    ho_code text NOT NULL,
    pat_id text NOT NULL REFERENCES patients,
    bed_no text,
    admitted_at timestamp NOT NULL,
    discharged_at timestamp
);

CREATE TABLE lab_technicians (
    lt_code text PRIMARY KEY,
    ltc_desc text NOT NULL,
    user_code text
);

CREATE TABLE components (
    comp_code text PRIMARY KEY,
    comp_name text NOT NULL
);

CREATE TABLE blood_requests (
    request_code text PRIMARY KEY,
    ho_code text NOT NULL,
    pat_id text NOT NULL REFERENCES patients,
    doc_code text REFERENCES doctors,
    indication text NOT NULL,
    requested_at timestamp NOT NULL,
    required_at timestamp NOT NULL
);

CREATE TABLE blood_request_components (
    request_code text REFERENCES blood_requests,
    comp_code text REFERENCES components,
    type_code text,
    pints integer NOT NULL,
    PRIMARY KEY (request_code, comp_code)
);

CREATE TABLE blood_bags (
    bag_no text PRIMARY KEY,
    ho_code text NOT NULL,
    comp_code text NOT NULL REFERENCES components,
    blood_group text NOT NULL,
    rack text,
    segment_no text,
    expiry_date date NOT NULL,
    assigned_request_code text REFERENCES blood_requests
);

CREATE TABLE cross_match_parameters (
    bcmp_value char(1) PRIMARY KEY,
    bcmp_name text NOT NULL
);

CREATE TABLE user_menu_rights (
    ho_code text,
    user_code text,
    module_code text,
    menu_type text,
    cmenu_uniqueid text,
    PRIMARY KEY (ho_code, user_code, module_code, menu_type, cmenu_uniqueid)
);

CREATE TABLE mandatory_fields (
    module_code text,
    mdc_screen text,
    mdc_field text,
    PRIMARY KEY (module_code, mdc_screen, mdc_field)
);

CREATE TABLE cross_match_entries (
    cross_match_code serial PRIMARY KEY,
    ho_code text NOT NULL,
    request_code text NOT NULL REFERENCES blood_requests,
    comp_code text NOT NULL REFERENCES components,
    comp_type text,
    pint_no integer NOT NULL,
    bag_no text NOT NULL REFERENCES blood_bags,
    saline_major text,
    saline_minor text,
    bovine_major text,
    bovine_minor text,
    combs_major text,
    combs_minor text,
    igg_antibodies text,
    processed_date date,
    processed_by text,
    pathologist text,
    doctor text,
    remarks text,
    created_by text,
    created_at timestamp NOT NULL DEFAULT now(),
    updated_by text,
    updated_at timestamp
);
